// Stand-in for the remote data-warehouse server (not the real server): web addresses of objects.
using System;
using System.Collections.Generic;
using System.Linq;

namespace DataWarehouseServer
{
    public static class UrlFunctions
    {
        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Functions.Register("RSZ_X_DOCU_URL_GET", DocuUrlGet);
        }

        /// <summary>
        /// RSZ_X_DOCU_URL_GET: the documents address of an object from urls.xml (action DOCU), with the object type
        /// (I_TLOGO) and name (I_OBJNM) as parameters; without that action E_URL stays empty.
        /// </summary>
        public static void DocuUrlGet(Session session, RfcCall call)
        {
            Row url = Data.Rows("urls").FirstOrDefault(u => u.Text("ACTION") == "DOCU");
            call.Set("E_URL", url == null ? "" : url.Text("PATH") + "?TLOGO=" + Uri.EscapeDataString(call.Text("I_TLOGO"))
                                                 + "&OBJNM=" + Uri.EscapeDataString(call.Text("I_OBJNM")));
        }

        /// <summary>
        /// RSWAD_URL_GET: the address for I_ACTION from urls.xml (PATH), with the object type, technical name,
        /// 3.x service and suffix and the additional query string as parameters. An unknown action gives E_SUBRC 4
        /// and an error message.
        /// </summary>
        public static void UrlGet(Session session, RfcCall call)
        {
            string action = call.Text("I_ACTION");
            Row url = Data.Rows("urls").FirstOrDefault(u => string.Equals(u.Text("ACTION"), action, StringComparison.OrdinalIgnoreCase));
            if (url == null)
            {
                Messages.Add(call, "E_T_MESSAGE", "E", "Action " + action + " is not known");
                call.Set("E_SUBRC", 4);
                call.Set("E_MAX_MESSAGE_TYPE", "E");
                call.Set("E_URL", "");
                return;
            }
            var query = new List<string>();
            foreach (var p in new[] { Tuple.Create("OBJTYPE", "I_OBJTYPE"), Tuple.Create("TECHNAME", "I_TECHNAME"),
                                      Tuple.Create("SERVICE", "I_SERVICE_35"), Tuple.Create("SUFFIX", "I_SUFFIX_35") })
                if (call.Text(p.Item2) != "") query.Add(p.Item1 + "=" + Uri.EscapeDataString(call.Text(p.Item2)));
            string additional = call.Text("I_ADDITIONAL_QUERY_STRING");
            if (additional != "") query.Add(additional);
            call.Set("E_URL", url.Text("PATH") + (query.Count > 0 ? "?" + string.Join("&", query) : ""));
            call.Set("E_SUBRC", 0);
            call.Set("E_MAX_MESSAGE_TYPE", "");
        }
    }

    public static class Messages
    {
        /// <summary>Adds a message row (type, text) to a message table of the call.</summary>
        public static void Add(RfcCall call, string table, string type, string text)
        {
            var row = new Row();
            row["MSGTY"] = type;
            row["TEXT"] = text;
            call.Table(table).Add(row);
        }
    }
}
