// Stand-in for the remote data-warehouse server (not the real server): the text pool.
using System;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    public static class TextFunctions
    {
        /// <summary>
        /// SERVICES/GET_TEXTS: the texts (texts.xml) of the logon language whose key is KEY or starts with KEY + "/";
        /// an empty KEY gives all. Answer: MEMBERS/A/E with K (key), T (text), D (X when documentation exists).
        /// </summary>
        public static XElement GetTexts(Session session, NetRequest request)
        {
            string key = request["KEY"];
            var entries = Data.Rows("texts")
                .Where(t => string.Equals(t.Text("LANGU"), session.Language, StringComparison.OrdinalIgnoreCase))
                .Where(t => key == "" || string.Equals(t.Text("KEY"), key, StringComparison.OrdinalIgnoreCase)
                            || t.Text("KEY").StartsWith(key + "/", StringComparison.OrdinalIgnoreCase))
                .Select(t => new XElement("E", new XElement("K", t.Text("KEY")), new XElement("T", t.Text("TEXT")), new XElement("D", t.Text("DOCU"))));
            return new XElement("MEMBERS", new XElement("A", entries));
        }
    }
}
