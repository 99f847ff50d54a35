// Stand-in for the remote data-warehouse server (not the real server): the text pool.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    public static class TextFunctions
    {
        /// <summary>ENTRY of a saved text that deletes it.</summary>
        private const string cDeleted = "%DELETE%";

        /// <summary>
        /// The texts of a language: texts.xml and the R9 messages with what RSBEX_TEXTS_SET saved (Store kind TEXT, key LANGU|KEY) over it.
        /// Rows: KEY (CLASS/OBJECT/KEY), TEXT, DOCU.
        /// </summary>
        private static IEnumerable<Row> Texts(string language)
        {
            var texts = new Dictionary<string, Row>(StringComparer.OrdinalIgnoreCase);
            foreach (Row t in Data.Rows("texts").Where(t => string.Equals(t.Text("LANGU"), language, StringComparison.OrdinalIgnoreCase)))
                texts[t.Text("KEY")] = t;
            // The query designer's messages (class R9) stand in querydesigner.xml, in every language.
            foreach (XElement m in (Data.Document("querydesigner") ?? new XElement("QUERYDESIGNER")).Elements("MESSAGE"))
                texts["MESG/R9/" + (string)m.Attribute("NO")] = new Row { ["KEY"] = "MESG/R9/" + (string)m.Attribute("NO"), ["TEXT"] = (string)m.Attribute("TEXT"), ["DOCU"] = m.Attribute("DOCU") == null ? "" : "X" };
            foreach (string k in Store.Keys("TEXT").Where(k => k.StartsWith(language + "|", StringComparison.OrdinalIgnoreCase)))
            {
                string key = k.Substring(language.Length + 1), text = (string)Store.Get("TEXT", k);
                if (text == cDeleted) texts.Remove(key);
                else texts[key] = new Row { ["KEY"] = key, ["TEXT"] = text };
            }
            return texts.Values;
        }

        /// <summary>
        /// SERVICES/GET_TEXTS: the texts (texts.xml) of the logon language whose key is KEY or starts with KEY + "/";
        /// an empty KEY gives all. Answer: MEMBERS/A/E with K (key), T (text), D (X when documentation exists).
        /// </summary>
        public static XElement GetTexts(Session session, NetRequest request)
        {
            string key = request["KEY"];
            var entries = Texts(session.Language)
                .Where(t => key == "" || string.Equals(t.Text("KEY"), key, StringComparison.OrdinalIgnoreCase)
                            || t.Text("KEY").StartsWith(key + "/", StringComparison.OrdinalIgnoreCase))
                .Select(t => new XElement("E", new XElement("K", t.Text("KEY")), new XElement("T", t.Text("TEXT")), new XElement("D", t.Text("DOCU"))));
            return new XElement("MEMBERS", new XElement("A", entries));
        }

        /// <summary>The class of a text type in the text keys: a report's texts (REP) are PROG, others (BEX ...) their type.</summary>
        private static string TextClass(string txttype) { return txttype == "REP" ? "PROG" : txttype; }

        /// <summary>
        /// RSBEX_TEXTS_GET: for each row of C_T_R3TEXTRESOURCE the texts CLASS/REPORTNAME/TXTKEY of its TXTTYPE into
        /// C_T_R3TEXT (an empty REPORTNAME or TXTKEY takes all, an empty LANG2 the logon language).
        /// E_AUTH_BEX_NO_CHANGE / E_AUTH_BEX_NO_DELETE: the user's AUTH_BEX_NO_CHANGE / AUTH_BEX_NO_DELETE (users.xml), X when refused.
        /// </summary>
        public static void BExTextsGet(Session session, RfcCall call)
        {
            var found = new List<Row>();
            foreach (Row filter in call.Table("C_T_R3TEXTRESOURCE"))
            {
                string language = filter.Text("LANG2") == "" ? session.Language : filter.Text("LANG2");
                foreach (Row t in Texts(language))
                {
                    string[] key = t.Text("KEY").Split(new[] { '/' }, 3);
                    if (key.Length < 3 || key[0] != TextClass(filter.Text("TXTTYPE"))
                        || (filter.Text("REPORTNAME") != "" && !string.Equals(key[1], filter.Text("REPORTNAME"), StringComparison.OrdinalIgnoreCase))
                        || (filter.Text("TXTKEY") != "" && !string.Equals(key[2], filter.Text("TXTKEY"), StringComparison.OrdinalIgnoreCase)))
                        continue;
                    found.Add(new Row { ["TXTTYPE"] = filter.Text("TXTTYPE"), ["LANG2"] = language, ["REPORTNAME"] = key[1], ["TXTKEY"] = key[2], ["ENTRY"] = t.Text("TEXT") });
                }
            }
            List<Row> texts = call.Table("C_T_R3TEXT");
            texts.Clear();
            texts.AddRange(found);
            Row user = Data.FindUser(session.User) ?? new Row();
            call.Set("E_AUTH_BEX_NO_CHANGE", user.Text("AUTH_BEX_NO_CHANGE"));
            call.Set("E_AUTH_BEX_NO_DELETE", user.Text("AUTH_BEX_NO_DELETE"));
            call.Set("E_MAX_MESSAGE_TYPE", "");
            call.Set("E_SUBRC", 0);
        }

        /// <summary>
        /// RSBEX_TEXTS_SET: saves each row of C_T_R3TEXT as the text CLASS/REPORTNAME/TXTKEY of its TXTTYPE in LANG2
        /// (the logon language when empty); ENTRY %DELETE% deletes it.
        /// </summary>
        public static void BExTextsSet(Session session, RfcCall call)
        {
            foreach (Row t in call.Table("C_T_R3TEXT"))
            {
                string language = t.Text("LANG2") == "" ? session.Language : t.Text("LANG2");
                Store.Put("TEXT", language.ToUpperInvariant() + "|" + TextClass(t.Text("TXTTYPE")) + "/" + t.Text("REPORTNAME") + "/" + t.Text("TXTKEY"), t.Text("ENTRY"));
            }
            call.Set("E_MAX_MESSAGE_TYPE", "");
            call.Set("E_SUBRC", 0);
        }
    }
}
