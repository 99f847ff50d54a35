// Stand-in for the remote data-warehouse server (not the real server): system services.
using System;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    public static class SystemFunctions
    {
        private const string cDebugLevel = "DEBUG_LEVEL";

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

        /// <summary>
        /// The system information of a session: the system's data (system.xml), the user's settings (users.xml,
        /// without name and password), the logon (user, client, language) and the debug levels.
        /// </summary>
        public static Row SystemInformation(Session session)
        {
            var info = new Row();
            foreach (var kv in Data.System) info[kv.Key] = kv.Value;
            Row user = Data.FindUser(session.User) ?? new Row();
            foreach (var kv in user)
                if (!new[] { "NAME", "PASSWORD", "LANGUAGE" }.Contains(kv.Key, StringComparer.OrdinalIgnoreCase)) info[kv.Key] = kv.Value;
            info["BWUSER"] = session.User;
            info["CLIENT"] = session.Client;
            info["LANGU"] = session.Language;
            info["USER_DEBUG_SETTING"] = UserDebugLevel(session);
            info["CURRENT_DEBUG_SETTING"] = CurrentDebugLevel(session);
            return info;
        }

        /// <summary>RS_SYSTEM_INFORMATION: the system information as export fields.</summary>
        public static void RsSystemInformation(Session session, RfcCall call)
        {
            foreach (var kv in SystemInformation(session)) call.Set(kv.Key, kv.Value);
        }

        /// <summary>SERVICES/GET_SYSTEM_INFORMATION: MEMBERS with the system information and the PROPERTY_BAG (properties.xml).</summary>
        public static XElement GetSystemInformation(Session session, NetRequest request)
        {
            if (request.Has(cDebugLevel)) session.Values[cDebugLevel] = request[cDebugLevel];
            foreach (string key in new[] { "KEEP_STATISTIC", "FRONTEND_TOOL", "FRONTEND_TOOL_VERSION" })
                if (request.Has(key)) session.Values[key] = request[key];
            XElement members = NetInterface.ToElement("MEMBERS", SystemInformation(session));
            members.Add(new XElement("PROPERTY_BAG", Data.Rows("properties").Select(p =>
                new XElement("RSFRONTENDINIT", new XElement("ID", p.Text("ID")), new XElement("DATA", p.Text("DATA"))))));
            return members;
        }

        /// <summary>SERVICES/DEBUG_LEVEL_GET: the user's and the session's debug level.</summary>
        public static XElement DebugLevelGet(Session session, NetRequest request)
        {
            return new XElement("OUTPUT",
                new XElement("user_setting", UserDebugLevel(session)),
                new XElement("current_probclass", CurrentDebugLevel(session)));
        }

        /// <summary>SERVICES/DEBUG_LEVEL_SET: sets the session's debug level.</summary>
        public static XElement DebugLevelSet(Session session, NetRequest request)
        {
            session.Values[cDebugLevel] = request[cDebugLevel];
            return null;
        }

        /// <summary>
        /// SERVICES/GET_CURRENCY_TRANSLATION: the currencies, the values of 0CURRENCY in masterdata.xml; no translation
        /// types, as the stand-in converts no currency.
        /// </summary>
        public static XElement GetCurrencyTranslation(Session session, NetRequest request)
        {
            XElement master = Data.Document("masterdata") ?? new XElement("MASTERDATA");
            return new XElement("PAGE",
                new XElement("CURRENCY", master.Elements("INFOOBJECT").Where(i => (string)i.Attribute("IOBJNM") == "0CURRENCY")
                    .Elements("VALUE").Select(v => new XElement("RSW0_S_CURRENCIES",
                        new XElement("WAERS", (string)v.Attribute("KEY")), new XElement("TXTLG", (string)v.Attribute("TEXT"))))),
                new XElement("TRANSLATION"));
        }

        private static string UserDebugLevel(Session session)
        {
            Row user = Data.FindUser(session.User);
            return user == null ? "" : user.Text("USER_DEBUG_SETTING");
        }

        private static string CurrentDebugLevel(Session session)
        {
            string level = session.Values.Text(cDebugLevel);
            return level != "" ? level : UserDebugLevel(session);
        }
    }
}
