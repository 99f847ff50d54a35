// Stand-in for the remote data-warehouse server (not the real server): RSR_NET_INTERFACE, the XML command interface.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    /// <summary>The parameters of one command: name to values by index, as the client's parameter list serialises them.</summary>
    public class NetRequest
    {
        private readonly Dictionary<string, SortedDictionary<int, string>> mValues =
            new Dictionary<string, SortedDictionary<int, string>>(StringComparer.OrdinalIgnoreCase);

        public NetRequest(string xml)
        {
            if (string.IsNullOrEmpty(xml)) return;
            foreach (XElement e in XDocument.Parse(xml).Root.Elements())
            {
                string name = (string)e.Element("Name");
                if (name == null) continue;
                int index;
                int.TryParse((string)e.Element("Index"), out index);
                SortedDictionary<int, string> values;
                if (!mValues.TryGetValue(name, out values)) mValues[name] = values = new SortedDictionary<int, string>();
                values[index] = (string)e.Element("Value") ?? "";
            }
        }

        /// <summary>The value at index 0, or "".</summary>
        public string this[string name] { get { return Value(name, 0); } }

        public string Value(string name, int index)
        {
            SortedDictionary<int, string> values;
            string value;
            return mValues.TryGetValue(name, out values) && values.TryGetValue(index, out value) ? value : "";
        }

        /// <summary>The indexes (1, 2 ...) that a table parameter such as FILTER_OPTION has.</summary>
        public IEnumerable<int> Indexes(string name)
        {
            SortedDictionary<int, string> values;
            return mValues.TryGetValue(name, out values) ? values.Keys.Where(i => i > 0).ToList() : new List<int>();
        }

        public bool Has(string name) { return mValues.ContainsKey(name); }

        /// <summary>The names of the parameters sent.</summary>
        public IEnumerable<string> Names { get { return mValues.Keys; } }
    }

    /// <summary>
    /// RSR_NET_INTERFACE: I_INPUT holds the command (APPLICATION, CMD and its parameters), E_OUTPUT gets the answer
    /// as XML. One handler per APPLICATION/CMD, registered below (CMD "*": every command of the APPLICATION without a
    /// handler of its own); an unknown command raises X_MESSAGE.
    /// </summary>
    public static class NetInterface
    {
        private static readonly Dictionary<string, Func<Session, NetRequest, XElement>> msCommands =
            new Dictionary<string, Func<Session, NetRequest, XElement>>(StringComparer.OrdinalIgnoreCase);

        static NetInterface()
        {
            Register("SERVICES", "GET_SYSTEM_INFORMATION", SystemFunctions.GetSystemInformation);
            Register("SERVICES", "DEBUG_LEVEL_GET", SystemFunctions.DebugLevelGet);
            Register("SERVICES", "DEBUG_LEVEL_SET", SystemFunctions.DebugLevelSet);
            Register("SERVICES", "GET_TEXTS", TextFunctions.GetTexts);
            Register("SERVICES", "GET_CURRENCY_TRANSLATION", SystemFunctions.GetCurrencyTranslation);
            Register("SELECTOR", "*", SelectorFunctions.Command);
        }

        public static void Register(string application, string command, Func<Session, NetRequest, XElement> handler)
        {
            msCommands[application + "/" + command] = handler;
        }

        public static void Call(Session session, RfcCall call)
        {
            var request = new NetRequest(call.Text("I_INPUT"));
            Func<Session, NetRequest, XElement> handler;
            if (!msCommands.TryGetValue(request["APPLICATION"] + "/" + request["CMD"], out handler)
                && !msCommands.TryGetValue(request["APPLICATION"] + "/*", out handler))
                throw new AbapError("X_MESSAGE", "Command " + request["APPLICATION"] + "/" + request["CMD"] + " is not supported");
            XElement answer = handler(session, request);
            call.Set("E_OUTPUT", answer == null ? "" : new XElement("RESULT", answer).ToString(SaveOptions.DisableFormatting));
            call.Set("E_SUBRC", 0);
        }

        /// <summary>An element per field of the row, in the row's order.</summary>
        public static XElement ToElement(string name, Row row)
        {
            return new XElement(name, row.Select(kv => new XElement(kv.Key, Convert.ToString(kv.Value))));
        }
    }
}
