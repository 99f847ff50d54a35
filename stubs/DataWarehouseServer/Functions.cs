// Stand-in for the remote data-warehouse server (not the real server): the table of served functions.
using System;
using System.Collections.Generic;

namespace DataWarehouseServer
{
    /// <summary>
    /// One handler per function name. To serve a function, write a handler (Session, RfcCall) in a *Functions
    /// class and add one Register line below.
    /// </summary>
    public static class Functions
    {
        private static readonly Dictionary<string, Action<Session, RfcCall>> msTable =
            new Dictionary<string, Action<Session, RfcCall>>(StringComparer.OrdinalIgnoreCase);

        static Functions()
        {
            Register("FUNCTION_EXISTS", SystemFunctions.FunctionExists);
            Register("RS_SYSTEM_INFORMATION", SystemFunctions.RsSystemInformation);
            Register("RSR_NET_INTERFACE", NetInterface.Call);
            Register("RSWAD_URL_GET", UrlFunctions.UrlGet);
            Register("RSFEC_DATA_WRITE", FrontendFunctions.DataWrite);
            Register("RSBEX_TEXTS_GET", TextFunctions.BExTextsGet);
            Register("RSBEX_TEXTS_SET", TextFunctions.BExTextsSet);
            Register("RSZ_X_VARIABLES_GET", SelectorFunctions.VariablesGet);
        }

        public static void Register(string function, Action<Session, RfcCall> handler) { msTable[function] = handler; }

        public static Action<Session, RfcCall> Find(string function)
        {
            Action<Session, RfcCall> handler;
            return msTable.TryGetValue(function, out handler) ? handler : null;
        }
    }
}
