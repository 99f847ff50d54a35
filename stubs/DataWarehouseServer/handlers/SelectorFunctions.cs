// Stand-in for the remote data-warehouse server (not the real server): the value selector's commands
// (RSR_NET_INTERFACE, APPLICATION SELECTOR) and RSZ_X_VARIABLES_GET, answered from data/masterdata.xml;
// favourites, history and user settings are kept per user in the Store.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace System.Runtime.CompilerServices
{
    [AttributeUsage(AttributeTargets.Method)]
    internal sealed class ModuleInitializerAttribute : Attribute { }
}

namespace DataWarehouseServer
{
    /// <summary>The parameters of one command (the analysis commands read them under this name).</summary>
    public class SelectorRequest : NetRequest
    {
        public SelectorRequest(string xml) : base(xml) { }
    }

    public static class SelectorFunctions
    {
        public static XElement Command(Session session, NetRequest r)
        {
            string iobj = r["IOBJNM"];
            switch (r["CMD"])
            {
                case "GET_META_DATA": return MetaData(InfoObject(iobj));
                case "GET_HIERARCHIES":
                    return Page(new XElement("S_HIER_META_DATA", new XElement("T_HIERARCHIES",
                        Hierarchies(iobj).Select(h => new XElement("RSMD_RS_S_HIER_DETAIL",
                            F("HIESID", h.Text("HIEID")), F("SVER", ""), F("HIEID", h.Text("HIEID")), F("HIENM", h.Text("HIENM")),
                            F("VERSION", h.Text("VERSION")), F("DATETO", h.Text("DATETO")), F("TXTLG", h.Text("TEXT")), F("STARTLEVEL", "1"))))));
                case "GET_USER_SETTINGS": return Settings(session, iobj);
                case "SAVE_USER_SETTINGS":
                    var settings = new Row { ["F4MODE"] = r["F4MODE"], ["MAX_ROWS"] = r["MAX_ROWS"], ["START_MODE"] = r["START_MODE"] };
                    settings["ATRLIST"] = r.Indexes("ATTRIB_NAME").Select(i => new Row { ["ATRINM"] = r.Value("ATTRIB_NAME", i), ["PRSNT"] = r.Value("PRSNT_TYPE", i) }).ToList();
                    Store.Put("SELECTOR_SETTINGS", Key(session, iobj), settings);
                    return Page();
                case "GET_VALUE_STRUCTURE":
                    return Page(new XElement("T_DYNDATA_STRUCTURE", Columns(r).Select((c, i) => new XElement("RSMD_RS_SH_IOBJNM_POS",
                        F("IOBJNM", c[1]), F("ROLE", c[0]), F("PRSNT", c[2]), F("POSITION", (i + 1).ToString())))));
                case "GET_VALUES":
                    List<Row> found = Values(InfoObject(iobj), r);
                    session.Values["SELECTOR_VALUES"] = found;
                    session.Values["SELECTOR_COLUMNS"] = Columns(r);
                    int count;
                    int.TryParse(r["COUNT"], out count);
                    return ValueRows(found.Take(count > 0 ? count : found.Count), Columns(r));
                case "FETCH":
                    int line, size;
                    int.TryParse(r["LINE"], out line);
                    int.TryParse(r["COUNT"], out size);
                    var last = session.Values.ContainsKey("SELECTOR_VALUES") ? (List<Row>)session.Values["SELECTOR_VALUES"] : new List<Row>();
                    if (line >= last.Count) throw new AbapError("NO_MORE_DATA", "No more values");
                    return ValueRows(last.Skip(line).Take(size), (List<string[]>)session.Values["SELECTOR_COLUMNS"]);
                case "GET_FAVOURITES": return PersValues(iobj, Favourites(session, iobj, r), null);
                case "SAVE_FAVOURITES":
                    var sets = FavouriteSets(session, iobj);
                    string id = r["PERS_SET_ID"];
                    Row set = sets.FirstOrDefault(s => s.Text("ID") == id && id != "");
                    if (set == null)
                    {
                        set = new Row { ["ID"] = "F" + (sets.Count == 0 ? 1 : sets.Max(s => int.Parse(s.Text("ID").Substring(1))) + 1) };
                        sets.Add(set);
                    }
                    set["TEXT"] = r["PERS_SET_TEXT"];
                    set["VALUES"] = Sent(r, iobj);
                    return Page();
                case "DELETE_FAVOURITES":
                    FavouriteSets(session, iobj).RemoveAll(s => s.Text("ID") == r["PERS_SET_ID"]);
                    return Page();
                case "GET_HISTORY": return PersValues(iobj, Filter(History(session, iobj), r), null);
                case "SAVE_HISTORY":
                    List<Row> history = History(session, iobj);
                    history.Clear();
                    history.AddRange(Sent(r, iobj));
                    return Page();
                case "GET_INITIAL_NODES":
                    session.Values["SELECTOR_HIER/" + iobj] = r["HIENM"];
                    return Nodes(iobj, r["HIENM"], "");
                case "GET_CHILD_NODES":
                    return Nodes(iobj, session.Values.ContainsKey("SELECTOR_HIER/" + iobj) ? (string)session.Values["SELECTOR_HIER/" + iobj] : "", r["PARENT_NODEKEY"]);
                case "GET_HIER_SEARCH_NODES":
                    List<XElement> hierarchy = Hierarchy(iobj, r["HIENM"]);
                    var patterns = r.Indexes("FILTER_VALUE_LOW_EXT").Select(i => r.Value("FILTER_VALUE_LOW_EXT", i)).ToList();
                    return Page(new XElement("S_HIER_SEARCH_RESULTS", new XElement("T_HIER_SEARCH_RESULTS",
                        hierarchy.Where(n => patterns.Any(p => Matches(n.Attribute("KEY").Value, p) || Matches(n.Attribute("TEXT").Value, p)))
                            .Select(n => Node(n, hierarchy)))));
                case "VALIDATE_VALUE_STRING": return Validate(iobj, r["VALUE_STRING"]);
                case "VALIDATE_FLAT_VALUES":
                case "VALIDATE_HIER_NODES":
                    return PersValues(iobj, Sent(r, iobj), null);
                case "GET_VALUE_FOR_VARIABLES":
                    return PersValues(iobj, r.Indexes("VARNM").Select(i => Variable(r.Value("VARNM", i)))
                        .Where(v => v != null).Select(VariableValue).ToList(), null);
                default:
                    throw new AbapError("X_MESSAGE", "Command SELECTOR/" + r["CMD"] + " is not supported");
            }
        }

        // ---- master data ----

        private static XElement msMasterData;

        private static XElement MasterData
        {
            get { return msMasterData ?? (msMasterData = Data.Document("masterdata") ?? new XElement("MASTERDATA")); }
        }

        private static XElement InfoObject(string iobj)
        {
            XElement e = MasterData.Elements("INFOOBJECT").FirstOrDefault(i => (string)i.Attribute("IOBJNM") == iobj);
            if (e == null) throw new AbapError("X_MESSAGE", "InfoObject " + iobj + " does not exist");
            return e;
        }

        private static IEnumerable<XElement> Hierarchies(string iobj)
        {
            return MasterData.Elements("HIERARCHY").Where(h => (string)h.Attribute("IOBJNM") == iobj);
        }

        private static List<XElement> Hierarchy(string iobj, string name)
        {
            XElement h = Hierarchies(iobj).FirstOrDefault(x => (string)x.Attribute("HIENM") == name) ?? Hierarchies(iobj).FirstOrDefault();
            return h == null ? new List<XElement>() : h.Elements("NODE").ToList();
        }

        private static XElement Variable(string name)
        {
            return MasterData.Elements("VARIABLE").FirstOrDefault(v => (string)v.Attribute("VNAM") == name);
        }

        private static string Text(string iobj, string key)
        {
            XElement v = MasterData.Elements("INFOOBJECT").Where(i => (string)i.Attribute("IOBJNM") == iobj)
                .Elements("VALUE").FirstOrDefault(x => (string)x.Attribute("KEY") == key);
            return v == null ? null : (string)v.Attribute("TEXT");
        }

        private static string Text(this Row row, string field, string fallback) { string t = row.Text(field); return t == "" ? fallback : t; }

        private static string Text(this XElement e, string name) { return (string)e.Attribute(name) ?? ""; }

        // ---- answers ----

        private static XElement F(string name, string value) { return new XElement(name, value ?? ""); }

        private static XElement Page(params object[] content) { return new XElement("PAGE", content); }

        private static XElement Format(bool returns, bool selects)
        {
            return new XElement("F", new XElement("T_SUPPORTED_SELOPTS", new[] { "EQ", "BT", "CP", "GE", "LE", "GT", "LT", "NE", "NB" }
                .Select(o => new XElement("RALDB_OPTI", o))), F("SUPPORTS_SORTING", "X"), F("SUPPORTS_RETURN", returns ? "X" : ""), F("SUPPORTS_SELECTION", selects ? "X" : ""));
        }

        private static XElement MetaRow(string iobj, string text, string role)
        {
            XElement row = new XElement("RSMD_RS_SX_METADATA", F("IOBJNM", iobj), F("IOBJ_TEXT", text), F("ROLE", role), F("IS_COMPOUND", ""));
            foreach (string name in new[] { "SX_INT_FORMAT", "SX_EXT_FORMAT", "SX_INT_NC_FORMAT", "SX_EXT_NC_FORMAT" })
            {
                XElement f = Format(true, true);
                f.Name = name;
                row.Add(f);
            }
            row.Add(F("TXT_LANGU_DEP", "X"));
            foreach (string name in new[] { "SX_TXTSH_EXISTS", "SX_TXTMD_EXISTS", "SX_TXTLG_EXISTS" })
            {
                XElement f = Format(name == "SX_TXTLG_EXISTS", name == "SX_TXTLG_EXISTS");
                f.Name = name;
                row.Add(f);
            }
            row.Add(F("VALUEHELP_ALLOWED", "X"), F("SUPPORTS_TREX", ""), F("AUTHORIZED", "X"));
            return row;
        }

        private static XElement MetaData(XElement io)
        {
            string iobj = io.Text("IOBJNM");
            return Page(new XElement("S_META_DATA",
                new XElement("T_META_DATA", new[] { MetaRow(iobj, io.Text("TEXT"), "IOBJ") }
                    .Concat(io.Elements("ATTRIBUTE").Select(a => MetaRow(a.Text("IOBJNM"), a.Text("TEXT"), "ATTR")))),
                new XElement("T_READ_MODES", new[] { "M", "D", "Q" }.Select(m => new XElement("RSMD_RS_S_READ_MODE", F("READ_MODE", m), F("TEXT", m)))),
                new XElement("T_OTHER_METADATA", F("IOBJNM", iobj), F("IOBJTP", "CHA"), F("CHABASNM", iobj),
                    F("ATTRIBFL", io.Elements("ATTRIBUTE").Any() ? "X" : ""), F("HIETABFL", Hierarchies(iobj).Any() ? "X" : ""),
                    F("DATATP", io.Text("DATATP")))));
        }

        private static XElement Settings(Session session, string iobj)
        {
            var saved = (Row)Store.Get("SELECTOR_SETTINGS", Key(session, iobj));
            var attributes = saved != null ? (List<Row>)saved["ATRLIST"] : new List<Row> { new Row { ["ATRINM"] = iobj, ["PRSNT"] = "" } };
            return Page(new XElement("S_USER_SETTINGS", F("IOBJNM", iobj), F("HIENM", "!FLATLIST"),
                F("F4MODE", saved == null ? "" : saved.Text("F4MODE")), F("MAX_ROWS", saved == null ? "500" : saved.Text("MAX_ROWS", "500")),
                F("START_LEVEL", "1"), F("START_MODE", saved == null ? "" : saved.Text("START_MODE")),
                new XElement("T_ATRLIST", attributes.Select(a => new XElement("RSVHS_S_ATRLIST", F("ATRINM", a.Text("ATRINM")), F("PRSNT", a.Text("PRSNT")))))));
        }

        /// <summary>The value columns: the key (internal, external), its long text, then each requested attribute's key.</summary>
        private static List<string[]> Columns(NetRequest r)
        {
            string iobj = r["IOBJNM"];
            var columns = new List<string[]> { new[] { "IOBJ", iobj, "INT" }, new[] { "IOBJ", iobj, "EXT" }, new[] { "IOBJ", iobj, "TXTLG" } };
            foreach (int i in r.Indexes("ATTRIB_NAME"))
                columns.Add(new[] { "ATTR", r.Value("ATTRIB_NAME", i), "EXT" });
            return columns;
        }

        private static bool Matches(string value, string pattern)
        {
            // Only "*" (any run of characters) and "+" (one character) are turned into wildcards;
            // "#" is matched literally, unlike ABAP CP patterns, where "#" escapes the character
            // after it.
            string regex = "^" + Regex.Escape(pattern).Replace("\\*", ".*").Replace("\\+", ".") + "$";
            return Regex.IsMatch(value ?? "", regex, RegexOptions.IgnoreCase);
        }

        private static bool Fits(string value, string option, string low, string high)
        {
            int c = string.Compare(value, low, StringComparison.OrdinalIgnoreCase);
            switch (option)
            {
                case "CP": return Matches(value, low);
                case "NE": return c != 0;
                case "GE": return c >= 0;
                case "GT": return c > 0;
                case "LE": return c <= 0;
                case "LT": return c < 0;
                case "BT": return c >= 0 && string.Compare(value, high, StringComparison.OrdinalIgnoreCase) <= 0;
                // "NB" also reaches this default, so it tests equality with the low value and
                // ignores the high one, unlike ABAP selection options, where NB means not between
                // low and high.
                default: return c == 0;
            }
        }

        /// <summary>The InfoObject's values that meet every search condition sent (on the key, its text or an attribute).</summary>
        private static List<Row> Values(XElement io, NetRequest r)
        {
            string iobj = io.Text("IOBJNM");
            int max;
            int.TryParse(r["MAX_ROWS"], out max);
            var rows = new List<Row>();
            foreach (XElement v in io.Elements("VALUE"))
            {
                bool fits = r.Indexes("FILTER_IOBJNM").All(i =>
                {
                    string field = r.Value("FILTER_IOBJNM", i);
                    string value = field == iobj
                        ? (r.Value("FILTER_VALUE_PRES_FORMAT", i).StartsWith("TXT") ? v.Text("TEXT") : v.Text("KEY"))
                        : v.Text("ATTR_" + field);
                    return Fits(value, r.Value("FILTER_OPTION", i), r.Value("FILTER_VALUE_LOW_EXT", i), r.Value("FILTER_VALUE_HIGH_EXT", i));
                });
                if (!fits) continue;
                var row = new Row { ["KEY"] = v.Text("KEY"), ["TEXT"] = v.Text("TEXT") };
                foreach (XAttribute a in v.Attributes().Where(a => a.Name.LocalName.StartsWith("ATTR_"))) row[a.Name.LocalName] = a.Value;
                rows.Add(row);
                if (max > 0 && rows.Count >= max) break;
            }
            return rows;
        }

        private static XElement ValueRows(IEnumerable<Row> rows, List<string[]> columns)
        {
            return Page(rows.Select(v => new XElement("item", columns.Select((c, i) =>
                new XElement("C" + (i + 1), c[0] == "ATTR" ? v.Text("ATTR_" + c[1]) : c[2] == "TXTLG" ? v.Text("TEXT") : v.Text("KEY"))))));
        }

        private static XElement Node(XElement n, List<XElement> hierarchy)
        {
            bool parent = hierarchy.Any(c => c.Text("PARENT") == n.Text("NODEKEY"));
            return new XElement("RSMD_RS_S_HIERNODE", F("NODEKEY", n.Text("NODEKEY")), F("RELATKEY", n.Text("PARENT")), F("CHAVL", n.Text("KEY")),
                F("CHAVL_EXT", n.Text("KEY")), F("TXTLG", n.Text("TEXT")), F("NIOBJNM", n.Text("IOBJNM")), F("NTYPEID", parent ? "1" : "2"), F("IS_NODE", parent ? "X" : ""));
        }

        private static XElement Nodes(string iobj, string hierarchy, string parent)
        {
            List<XElement> nodes = Hierarchy(iobj, hierarchy);
            return Page(new XElement("S_HIER_NODES", new XElement("T_HIER_NODES",
                nodes.Where(n => n.Text("PARENT") == parent).Select(n => Node(n, nodes)))));
        }

        // ---- personal values (favourites, history, validated values) ----

        private static Row Copy(Row row, string field, string value)
        {
            var copy = new Row();
            foreach (var kv in row) copy[kv.Key] = kv.Value;
            copy[field] = value;
            return copy;
        }

        private static string Key(Session session, string iobj) { return session.User + "|" + iobj; }

        private static List<Row> FavouriteSets(Session session, string iobj)
        {
            var sets = (List<Row>)Store.Get("SELECTOR_FAVOURITES", Key(session, iobj));
            if (sets == null) Store.Put("SELECTOR_FAVOURITES", Key(session, iobj), sets = new List<Row>());
            return sets;
        }

        private static List<Row> History(Session session, string iobj)
        {
            var history = (List<Row>)Store.Get("SELECTOR_HISTORY", Key(session, iobj));
            if (history == null) Store.Put("SELECTOR_HISTORY", Key(session, iobj), history = new List<Row>());
            return history;
        }

        /// <summary>User sets ("U"): the sets as groups, or one set's values; other types: the values of all sets.</summary>
        private static List<Row> Favourites(Session session, string iobj, NetRequest r)
        {
            List<Row> sets = FavouriteSets(session, iobj);
            if (r["VALUE_SET_TYPE"] != "U")
                return Filter(sets.SelectMany(s => (List<Row>)s["VALUES"]).ToList(), r);
            if (r["PERS_SET_ID"] != "")
                return sets.Where(s => s.Text("ID") == r["PERS_SET_ID"]).SelectMany(s => (List<Row>)s["VALUES"])
                    .Select(v => Copy(v, "VALUESET_ID", r["PERS_SET_ID"])).ToList();
            return sets.Select(s => new Row { ["LOW_FLAG"] = "4", ["LOW_EXT"] = s.Text("TEXT"), ["LOW_TEXT"] = s.Text("TEXT"), ["PERS_ID"] = s.Text("ID"),
                ["VALUESET_ID"] = s.Text("ID"), ["VALUESET_TEXT"] = s.Text("TEXT"), ["SIGN"] = "I", ["OPT"] = "EQ" }).ToList();
        }

        /// <summary>The values whose low flag is one the client asked for ("P": single values only, "I": intervals only).</summary>
        private static List<Row> Filter(List<Row> values, NetRequest r)
        {
            var flags = r.Indexes("PERS_LOW_FLAG").Select(i => new { Flag = r.Value("PERS_LOW_FLAG", i), Parsel = r.Value("PERS_PARSEL", i) }).ToList();
            if (flags.Count == 0) return values;
            return values.Where(v => flags.Any(f => (f.Flag == v.Text("LOW_FLAG") || f.Flag == "5" && v.Text("LOW_FLAG") == "1")
                && (f.Parsel == "P" ? v.Text("OPT") == "EQ" : f.Parsel == "I" ? v.Text("OPT") == "BT" || v.Text("OPT") == "NB" : true))).ToList();
        }

        /// <summary>The values a save or a check sends as FILTER_* rows, with texts from the master data.</summary>
        private static List<Row> Sent(NetRequest r, string iobj)
        {
            var rows = new List<Row>();
            var indexes = r.Indexes("FILTER_VALUE_LOW_EXT").Union(r.Indexes("FILTER_VALUE_LOW_INT")).Union(r.Indexes("FILTER_VALUE_LOW_EXT_NC")).Distinct().OrderBy(i => i);
            foreach (int i in indexes)
            {
                string low = r.Value("FILTER_VALUE_LOW_EXT", i);
                if (low == "") low = r.Value("FILTER_VALUE_LOW_EXT_NC", i);
                if (low == "") low = r.Value("FILTER_VALUE_LOW_INT", i);
                string high = r.Value("FILTER_VALUE_HIGH_EXT", i);
                if (high == "") high = r.Value("FILTER_VALUE_HIGH_INT", i);
                bool node = r.Value("FILTER_NODE_IOBJNM", i) != "";
                Row row = Value(iobj, low, node);
                row["HIGH_INT"] = row["HIGH_INT_NC"] = row["HIGH_EXT"] = row["HIGH_EXT_NC"] = high;
                row["HIGH_TEXT"] = high == "" ? "" : Text(iobj, high) ?? "";
                row["OPT"] = r.Value("FILTER_OPTION", i) == "" ? "EQ" : r.Value("FILTER_OPTION", i);
                row["SIGN"] = r.Value("FILTER_SIGN", i) == "" ? "I" : r.Value("FILTER_SIGN", i);
                row["LOW_FLAG"] = r.Value("PERS_LOW_FLAG", i) == "" ? row.Text("LOW_FLAG") : r.Value("PERS_LOW_FLAG", i);
                row["HIGH_FLAG"] = r.Value("PERS_HIGH_FLAG", i) == "" ? (high == "" ? "0" : "1") : r.Value("PERS_HIGH_FLAG", i);
                if (node) row["NODE_IOBJNM"] = r.Value("FILTER_NODE_IOBJNM", i);
                if (r.Value("HIENM", i) != "") row["HIENM"] = r.Value("HIENM", i);
                row["PERS_ID"] = r.Value("FILTER_VALUE_PERS_ID", i) != "" ? r.Value("FILTER_VALUE_PERS_ID", i) : "P" + Guid.NewGuid().ToString("N").Substring(0, 8);
                rows.Add(row);
            }
            return rows;
        }

        /// <summary>A single value (or a hierarchy node) of the InfoObject, with its text.</summary>
        private static Row Value(string iobj, string key, bool node)
        {
            string text = node
                ? Hierarchies(iobj).Elements("NODE").Where(n => n.Text("KEY") == key).Select(n => n.Text("TEXT")).FirstOrDefault()
                : Text(iobj, key);
            return new Row
            {
                ["LOW_INT"] = key, ["LOW_INT_NC"] = key, ["LOW_EXT"] = key, ["LOW_EXT_NC"] = key, ["LOW_TEXT"] = text ?? "",
                ["LOW_FLAG"] = node ? "3" : "1", ["HIGH_FLAG"] = node ? "0" : "0", ["SIGN"] = "I", ["OPT"] = "EQ",
                ["NODE_IOBJNM"] = node ? "0HIER_NODE" : "",
            };
        }

        /// <summary>A variable as a selected value (flag 2): its id as the internal value, its name as the external one.</summary>
        private static Row VariableValue(XElement v)
        {
            return new Row
            {
                ["LOW_INT"] = v.Text("VARUNIID"), ["LOW_INT_NC"] = v.Text("VARUNIID"), ["LOW_EXT"] = v.Text("VNAM"), ["LOW_EXT_NC"] = v.Text("VNAM"),
                ["LOW_TEXT"] = v.Text("TEXT"), ["LOW_FLAG"] = "2", ["HIGH_FLAG"] = "0", ["SIGN"] = "I", ["OPT"] = "EQ",
            };
        }

        /// <summary>
        /// VALIDATE_VALUE_STRING: entries separated by ";", "!" in front excludes, "a - b" is a range, "*" a pattern.
        /// Single values and range limits the master data lacks come back in T_NON_TXT_VALUES.
        /// </summary>
        private static XElement Validate(string iobj, string input)
        {
            var good = new List<Row>();
            var bad = new List<Row>();
            foreach (string raw in (input ?? "").Split(';').Select(s => s.Trim()).Where(s => s != ""))
            {
                string entry = raw.StartsWith("!") ? raw.Substring(1).Trim() : raw;
                string[] range = entry.Split(new[] { " - " }, StringSplitOptions.None);
                string low = range[0].Trim(), high = range.Length > 1 ? range[1].Trim() : "";
                Row row = Value(iobj, low, false);
                row["SIGN"] = raw.StartsWith("!") ? "E" : "I";
                if (entry.Contains("*")) { row["OPT"] = "CP"; good.Add(row); continue; }
                if (high != "")
                {
                    row["OPT"] = "BT";
                    row["HIGH_INT"] = row["HIGH_INT_NC"] = row["HIGH_EXT"] = row["HIGH_EXT_NC"] = high;
                    row["HIGH_TEXT"] = Text(iobj, high) ?? "";
                    row["HIGH_FLAG"] = "1";
                }
                bool known = Text(iobj, low) != null && (high == "" || Text(iobj, high) != null);
                (known ? good : bad).Add(row);
            }
            return PersValues(iobj, good, bad);
        }

        private static XElement PersRow(Row v)
        {
            return new XElement("RSD_SX_PERS_VALUE",
                new[] { "VALUESET_TYPE", "LOW_INT", "LOW_INT_NC", "HIGH_INT", "HIGH_INT_NC", "LOW_FLAG", "HIGH_FLAG", "SIGN", "OPT", "HIENM",
                        "HIEVERSION", "HIEDATETO", "NODE_IOBJNM", "PERS_ID", "VALUESET_ID", "VALUESET_TEXT", "TOOL_TYPE",
                        "LOW_EXT", "LOW_EXT_NC", "HIGH_EXT", "HIGH_EXT_NC" }.Select(n => F(n, v.Text(n))),
                new XElement("LOW_TEXT", F("TXTLG", v.Text("LOW_TEXT"))),
                new XElement("HIGH_TEXT", F("TXTLG", v.Text("HIGH_TEXT"))));
        }

        private static XElement PersValues(string iobj, List<Row> values, List<Row> errors)
        {
            return Page(new XElement("S_PERS_VALUES", F("IOBJNM", iobj), F("HIENM", "!FLATLIST"),
                new XElement("T_PERS_VALUES", values.Select(PersRow)),
                new XElement("T_NON_TXT_VALUES", (errors ?? new List<Row>()).Select(PersRow))));
        }

        // ---- RSZ_X_VARIABLES_GET ----

        /// <summary>The variables of I_T_PARAMS' CHANM, in E_T_VALUEVARS, E_T_HNODEVARS, E_T_HIERVARS, E_T_DATEVARS and E_T_VERSVARS as asked for.</summary>
        public static void VariablesGet(Session session, RfcCall call)
        {
            foreach (string table in new[] { "E_T_VALUEVARS", "E_T_HNODEVARS", "E_T_HIERVARS", "E_T_DATEVARS", "E_T_VERSVARS", "E_T_PARAMS" })
                call.Table(table).Clear();
            foreach (Row p in call.Table("I_T_PARAMS"))
            {
                foreach (XElement v in MasterData.Elements("VARIABLE").Where(v => v.Text("IOBJNM") == p.Text("CHANM")))
                {
                    string kind = v.Text("KIND");
                    string flag = kind == "HNODE" ? "HNODEVARS" : kind == "HIER" ? "HIERVARS" : kind == "DATE" ? "DATEVARS" : kind == "VERS" ? "VERSVARS" : "VALUEVARS";
                    if (p.Text(flag) != "X") continue;
                    call.Table("E_T_" + flag).Add(new Row
                    {
                        ["VARUNIID"] = v.Text("VARUNIID"), ["VNAM"] = v.Text("VNAM"), ["TEXT"] = v.Text("TEXT"), ["VPARSEL"] = v.Text("VPARSEL"),
                        ["CHANM"] = v.Text("IOBJNM"), ["IOBJNM"] = v.Text("IOBJNM"), ["CONTEXT_FREE"] = "X",
                    });
                }
            }
            call.Set("E_SUBRC", 0);
        }
    }
}
