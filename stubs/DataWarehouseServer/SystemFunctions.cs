// Stand-in for the remote data-warehouse server (not the real server): system services.
using System;

namespace DataWarehouseServer
{
    public static class SystemFunctions
    {
        /// <summary>FUNCTION_EXISTS: FUNCNAME served here, or the exception FUNCTION_NOT_EXIST.</summary>
        public static void FunctionExists(Session session, RfcCall call)
        {
            string name = call.Text("FUNCNAME").Trim();
            if (Functions.Find(name) == null) throw new AbapError("FUNCTION_NOT_EXIST", "Function " + name + " does not exist");
            call.Set("GROUP", "");
            call.Set("INCLUDE", "");
            call.Set("NAMESPACE", "");
            call.Set("STR_AREA", "");
        }
    }
}
