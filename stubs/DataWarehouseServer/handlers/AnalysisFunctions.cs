// Stand-in for the remote data-warehouse server (not the real server): the analysis commands of RSR_NET_INTERFACE
// (pages, data providers, navigation, variables, variants, views) and RSR_NET_RESULTSET_GET. A page is kept per
// session and workbook name; its data providers run queries of data/facts.xml (see AnalysisCube.cs). Saved views
// go to the Store as kind VIEW (as the open/save services list them), variants as kind VARIANT.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    public class AnalysisDataProvider
    {
        public string Name, Query, Text;
        public Cube Cube;
        public XElement QueryDef;
        public NavState State;
        public readonly Stack<NavState> History = new Stack<NavState>();
        public readonly List<KeyFigure> Formulas = new List<KeyFigure>();
    }

    public class AnalysisPage
    {
        public readonly Dictionary<string, AnalysisDataProvider> DataProviders = new Dictionary<string, AnalysisDataProvider>();
        public readonly Dictionary<string, List<Selection>> Variables = new Dictionary<string, List<Selection>>();
        public bool VariablesSubmitted;
        public string DecimalSeparator = ".";
    }

    public static class AnalysisFunctions
    {
        private static readonly Dictionary<string, AnalysisPage> msPages = new Dictionary<string, AnalysisPage>();

        /// <summary>The commands without APPLICATION served here ("" closes a statistics step; SERVICES/STATISTIC_EVENT, a dialog's statistics, is taken too).</summary>
        private static readonly HashSet<string> msCommands = new HashSet<string>
        {
            "", "INIT", "GET_TEMPLATE", "SET_DATA_PROVIDER", "RESET_DATA_PROVIDER", "PAGE_FREE", "SET_NAV_STATE", "SWITCH_AXES", "EXCHANGE",
            "EXPAND", "COLLAPSE", "SET_FILTER", "REMOVE_FILTER", "SORT", "SET_PRESENTATION", "SET_SUPPRESSION", "SET_HIERARCHY",
            "SET_HIERARCHY_STATE", "SET_DRILL_STATE", "DRILL_TO_LEVEL", "BACK", "RESET", "SET_PROPERTIES", "SAVE", "VALUE_CHECK",
            "SET_REFERENCE_VIEW", "SET_PROVIDE_RESULT_OFFLINE", "PROCESS_VARIABLES", "CHECK_FORMULA", "SET_FORMULA",
        };

        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Action<Session, RfcCall> other = Functions.Find("RSR_NET_INTERFACE");
            Functions.Register("RSR_NET_INTERFACE", (session, call) =>
            {
                var request = new SelectorRequest(call.Text("I_INPUT"));
                string application = request["APPLICATION"];
                if (application == "SERVICES" && request["CMD"] == "DOCU_URL")
                {
                    // The help address of a topic (the variable screen's and the selector's help), as plain text.
                    call.Set("E_OUTPUT", Data.Resolve("http://{HOST}:8000/bw/docu?TOPIC=") + Uri.EscapeDataString(request["TOPIC"]));
                    call.Set("E_SUBRC", 0);
                    return;
                }
                bool statistic = application == "SERVICES" && request["CMD"] == "STATISTIC_EVENT";
                if (!statistic && (application == "" ? !msCommands.Contains(request["CMD"]) : application != "VARIANTS")) { other(session, call); return; }
                XElement answer = statistic ? null : application == "VARIANTS" ? Variant(session, request) : Command(session, request);
                call.Set("E_OUTPUT", answer == null ? "" : new XElement("RESULT", answer).ToString(SaveOptions.DisableFormatting));
                call.Set("E_SUBRC", 0);
            });
            Functions.Register("RSR_NET_RESULTSET_GET", ResultSetGet);
        }

        private static bool Has(SelectorRequest r, string name) { return r[name] != "" || r.Indexes(name).Any(); }

        private static AnalysisPage Page(Session session, string workbook)
        {
            lock (msPages)
            {
                AnalysisPage page;
                string key = session.Handle + "/" + workbook;
                if (!msPages.TryGetValue(key, out page)) msPages[key] = page = new AnalysisPage();
                return page;
            }
        }

        private static XElement Command(Session session, SelectorRequest r)
        {
            string cmd = r["CMD"];
            if (cmd == "") return null; // statistics step close
            AnalysisPage page = Page(session, r["WORKBOOK_NAME"]);
            AnalysisDataProvider dp;
            page.DataProviders.TryGetValue(r["DATA_PROVIDER"], out dp);
            switch (cmd)
            {
                case "INIT":
                    InitFromPageDefinition(page, r["PAGE_DEFINITION"]);
                    return null;
                case "GET_TEMPLATE":
                    if (r["DECIMAL_SEPARATOR"] != "") page.DecimalSeparator = r["DECIMAL_SEPARATOR"];
                    return PageXml(page);
                case "SET_DATA_PROVIDER":
                case "RESET_DATA_PROVIDER":
                    SetDataProvider(page, r);
                    return null;
                case "PAGE_FREE":
                    lock (msPages) msPages.Remove(session.Handle + "/" + r["WORKBOOK_NAME"]);
                    return null;
                case "PROCESS_VARIABLES":
                    return ProcessVariables(page, r);
                case "SAVE":
                    return SaveView(session, page, dp, r);
                case "VALUE_CHECK":
                case "SET_REFERENCE_VIEW":
                case "SET_PROVIDE_RESULT_OFFLINE":
                    return null;
            }
            // An item's properties dialog names the item and its data provider but no workbook: nothing to keep here.
            if (dp == null && cmd == "SET_PROPERTIES" && r["ITEM_NAME"] != "") return null;
            if (dp == null || dp.Cube == null) throw new AbapError("X_MESSAGE", "Data provider " + r["DATA_PROVIDER"] + " has no query");
            if (cmd == "CHECK_FORMULA" || cmd == "SET_FORMULA") return Formula(dp, r, cmd == "SET_FORMULA");
            if (cmd == "BACK")
            {
                if (dp.History.Count > 0) dp.State = dp.History.Pop();
                return null;
            }
            dp.History.Push(dp.State.Copy());
            Navigate(dp, cmd, r);
            return null;
        }

        private static void Navigate(AnalysisDataProvider dp, string cmd, SelectorRequest r)
        {
            NavState s = dp.State;
            string iobj = r["IOBJNM"];
            switch (cmd)
            {
                case "SET_NAV_STATE":
                    if (r["ALL"] == "X")
                    {
                        s.Rows.Clear(); s.Columns.Clear(); s.Free.Clear();
                        foreach (int i in r.Indexes("IOBJNM")) s.Move(r.Value("IOBJNM", i), Axis(r.Value("AXIS", i)), 0);
                    }
                    else s.Move(iobj, Axis(r["AXIS"]), ParseInt(r["POSITION"]));
                    break;
                case "SWITCH_AXES":
                    List<string> rows = s.Rows;
                    s.Rows = s.Columns; s.Columns = rows;
                    break;
                case "EXCHANGE":
                    {
                        string a = r.Value("IOBJNM", 1), b = r.Value("IOBJNM", 2);
                        foreach (List<string> axis in new[] { s.Rows, s.Columns, s.Free })
                            for (int i = 0; i < axis.Count; i++)
                                axis[i] = axis[i] == a ? b : axis[i] == b ? a : axis[i];
                    }
                    break;
                case "EXPAND":
                    if (r["FILTER_IOBJNM"] != "") Filter(s, r);
                    s.Move(iobj, r["AXIS"] == "" ? "Y" : Axis(r["AXIS"]), 0);
                    break;
                case "COLLAPSE":
                    s.Move(iobj, "", 0);
                    break;
                case "SET_FILTER":
                    Filter(s, r);
                    break;
                case "REMOVE_FILTER":
                    s.Filters.Remove(iobj);
                    break;
                case "SORT":
                    if (Has(r, "STRUCTURE_MEMBER")) { s.SortKeyFigure = r.Value("STRUCTURE_MEMBER", 1); s.SortIobj = ""; }
                    else { s.SortIobj = iobj; s.SortKeyFigure = ""; s.SortType = r["SORT_TYPE"]; }
                    s.SortDir = r["SORT_DIRECTION"] == "D" ? "D" : "A";
                    break;
                case "SET_PRESENTATION":
                    s.Presentation[iobj] = PresentationCode(r["PRESENTATION"]);
                    break;
                case "SET_SUPPRESSION":
                    if (r["RESULT_SUPPRESSION"] == "ALWAYS") s.NoResults.Add(iobj); else s.NoResults.Remove(iobj);
                    break;
                case "SET_HIERARCHY":
                case "SET_HIERARCHY_STATE":
                    s.HierarchyIobj = r["ACTIVE"] == "X" && Cube.Hierarchy(iobj) != null ? iobj : "";
                    s.Expanded.Clear();
                    break;
                case "SET_DRILL_STATE":
                    if (!s.Expanded.Remove(r["POSITION"])) s.Expanded.Add(r["POSITION"]);
                    break;
                case "DRILL_TO_LEVEL":
                    {
                        s.Expanded.Clear();
                        XElement h = Cube.Hierarchy(iobj);
                        int level = ParseInt(r["LEVEL"]);
                        if (h != null)
                            foreach (XElement n in h.Elements("NODE").Where(n => Depth(h, n) < level)) s.Expanded.Add((string)n.Attribute("KEY"));
                    }
                    break;
                case "RESET":
                    dp.State = NavState.FromQuery(dp.QueryDef);
                    dp.History.Clear();
                    break;
                case "SET_PROPERTIES":
                    foreach (string name in new[] { "ZERO_PRESENTATION", "ZERO_TEXT", "ZERO_SUPPRESSION", "ZERO_SUPPRESSION_AXIS", "SIGN_PRESENTATION",
                        "SUMPOSIT_ROWS", "SUMPOSIT_COLUMNS", "FLAT_LIST", "INPUT", "SUPPRESSION", "SHOW_SCALING_FACTORS", "TARGET_CURRENCY", "CUR_CONV_TYPE", "CUR_CONV_METHOD" })
                        if (Has(r, name)) s.Properties[name] = r[name];
                    break;
                default:
                    throw new AbapError("X_MESSAGE", "Command " + cmd + " is not supported");
            }
        }

        /// <summary>The dimension's presentation code (IOBJPRSNT) for the word the client sends: 2 key, 0 key and text, 3 text and key, 6 none, 1 text.</summary>
        private static string PresentationCode(string word)
        {
            if (word == "KEY") return "2";
            if (word == "NONE") return "6";
            if (word.StartsWith("KEY_TEXT")) return "0";
            if (word.StartsWith("TEXT_KEY")) return "3";
            return "1";
        }

        private static int Depth(XElement h, XElement n)
        {
            int depth = 1;
            string parent = (string)n.Attribute("PARENT") ?? "";
            while (parent != "")
            {
                depth++;
                XElement p = h.Elements("NODE").FirstOrDefault(x => (string)x.Attribute("NODEKEY") == parent);
                parent = p == null ? "" : (string)p.Attribute("PARENT") ?? "";
            }
            return depth;
        }

        private static string Axis(string code)
        {
            switch (code) { case "X": case "1": return "X"; case "Y": case "0": return "Y"; default: return ""; }
        }

        private static int ParseInt(string s) { int i; int.TryParse(s, out i); return i; }

        /// <summary>SET_FILTER: values by index (FILTER_IOBJNM n with FILTER_VALUE_EXT, FILTER_VALUE or an operator and bounds); with FILTER_COLLAPS the characteristic leaves the axes.</summary>
        private static void Filter(NavState s, SelectorRequest r)
        {
            var byIobj = new Dictionary<string, List<Selection>>();
            IEnumerable<int> indexes = r.Indexes("FILTER_IOBJNM").Any() ? r.Indexes("FILTER_IOBJNM") : new[] { 0 };
            foreach (int i in indexes)
            {
                string iobj = r.Value("FILTER_IOBJNM", i);
                var sel = new Selection { Sign = r.Value("FILTER_SIGN", i) == "E" ? "E" : "I" };
                string op = r.Value("FILTER_OPERATOR", i);
                if (op == "BT")
                {
                    sel.Opt = "BT";
                    sel.Low = First(r.Value("FILTER_VALUE_LOW_EXT", i), r.Value("FILTER_VALUE_LOW", i));
                    sel.High = First(r.Value("FILTER_VALUE_HIGH_EXT", i), r.Value("FILTER_VALUE_HIGH", i));
                }
                else sel.Low = First(r.Value("FILTER_VALUE_EXT", i), r.Value("FILTER_VALUE", i), r.Value("FILTER_VALUE_LOW_EXT", i), r.Value("FILTER_VALUE_LOW", i));
                if (!byIobj.ContainsKey(iobj)) byIobj[iobj] = new List<Selection>();
                byIobj[iobj].Add(sel);
            }
            foreach (var f in byIobj)
            {
                s.Filters[f.Key] = f.Value;
                if (r["FILTER_COLLAPS"] == "X") s.Move(f.Key, "", 0);
            }
        }

        /// <summary>CHECK_FORMULA and SET_FORMULA: a local formula of the structure from its steps (FORMULA_STEP n); an unknown element is refused.</summary>
        private static XElement Formula(AnalysisDataProvider dp, SelectorRequest r, bool set)
        {
            var formula = new KeyFigure { Eltuid = r["FORMULA_ID"], Text = r["FORMULA_DESCRIPTION"], Decimals = 2, Steps = new Dictionary<string, string[]>() };
            foreach (int i in r.Indexes("FORMULA_STEP"))
                formula.Steps[r.Value("FORMULA_STEP", i)] = new[] { r.Value("FORMULA_OPERATOR", i), r.Value("FORMULA_OPERANT_TYPE_1", i), r.Value("FORMULA_OPERANT_1", i),
                    r.Value("FORMULA_OPERANT_TYPE_2", i), r.Value("FORMULA_OPERANT_2", i) };
            formula.Top = formula.Steps.Keys.FirstOrDefault(id => !formula.Steps.Values.Any(s => (s[1] == "FORMULA" && s[2] == id) || (s[3] == "FORMULA" && s[4] == id)));
            var known = dp.Cube.KeyFigures.Concat(dp.Formulas).Select(k => k.Eltuid).ToList();
            string unknown = formula.Steps.Values.SelectMany(s => new[] { s[1] == "ELEMENT" ? s[2] : null, s[3] == "ELEMENT" ? s[4] : null }).FirstOrDefault(e => e != null && !known.Contains(e));
            if (formula.Top == null || unknown != null)
                return new XElement("PAGE", Messages(new[] { Message("E", "Formula " + formula.Text + " is not valid") }));
            if (set)
            {
                dp.Formulas.RemoveAll(k => k.Eltuid == formula.Eltuid);
                dp.Formulas.Add(formula);
            }
            return null;
        }

        private static string First(params string[] values) { return values.FirstOrDefault(v => v != "") ?? ""; }

        private static void SetDataProvider(AnalysisPage page, SelectorRequest r)
        {
            string name = r["DATA_PROVIDER"];
            var dp = new AnalysisDataProvider { Name = name };
            if (r["DATA_PROVIDER_ID"] == "" && r["QUERY"] == "" && r["INFOCUBE"] == "")
            {
                page.DataProviders[name] = dp; // assigned a query or view later
                return;
            }
            if (r["DATA_PROVIDER_ID"] != "")
            {
                Row view = FindView(r["DATA_PROVIDER_ID"]);
                if (view == null) throw new AbapError("X_MESSAGE", "Query view " + r["DATA_PROVIDER_ID"] + " does not exist");
                dp.QueryDef = Cube.FindQuery(QueryName(view.Text("QUERY")), out dp.Cube);
                if (dp.QueryDef == null) throw new AbapError("X_MESSAGE", "Query of view " + r["DATA_PROVIDER_ID"] + " does not exist");
                dp.State = view.Text("NAVSTATE") != "" ? NavState.Load(view.Text("NAVSTATE")) : NavState.FromQuery(dp.QueryDef);
                dp.Text = view.Text("TEXT");
            }
            else
            {
                string query = r["QUERY"];
                if (query.Contains("/!")) query = "";
                dp.QueryDef = query == "" ? null : Cube.FindQuery(query, out dp.Cube);
                if (dp.QueryDef == null)
                {
                    dp.Cube = Cube.Find(r["INFOCUBE"]);
                    if (dp.Cube == null) throw new AbapError("X_MESSAGE", "Query " + r["QUERY"] + " does not exist");
                    dp.QueryDef = new XElement("QUERY", new XAttribute("COMPID", "!" + dp.Cube.Name), new XAttribute("TEXT", dp.Cube.Text),
                        new XAttribute("ROWS", ""), new XAttribute("FREE", string.Join(" ", dp.Cube.Fields.Keys)));
                }
                dp.State = NavState.FromQuery(dp.QueryDef);
                dp.Text = (string)dp.QueryDef.Attribute("TEXT");
            }
            dp.Query = (string)dp.QueryDef.Attribute("COMPID");
            page.DataProviders[name] = dp;
            foreach (string vnam in NavState.Split((string)dp.QueryDef.Attribute("VARIABLES")))
                if (!page.Variables.ContainsKey(vnam))
                {
                    page.Variables[vnam] = new List<Selection>();
                    page.VariablesSubmitted = false;
                }
        }

        /// <summary>A query's technical name from its key in the Store (a view names its query by key).</summary>
        private static string QueryName(string key)
        {
            var row = Store.Get("QUERY", key) as Row;
            return row != null ? row.Text("TECHNAME") : key;
        }

        private static Row FindView(string id)
        {
            var row = Store.Get("VIEW", id) as Row;
            if (row != null) return row;
            foreach (string key in Store.Keys("VIEW"))
            {
                row = Store.Get("VIEW", key) as Row;
                if (row != null && row.Text("TECHNAME") == id) return row;
            }
            return null;
        }

        /// <summary>
        /// INIT: data providers of the client's page that the server does not know yet, held by reference (query and
        /// InfoCube) or with their request state (query and InfoCube among its properties, the characteristics' axes),
        /// as a workbook opened again holds them.
        /// </summary>
        private static void InitFromPageDefinition(AnalysisPage page, string xml)
        {
            if (string.IsNullOrEmpty(xml)) return;
            XElement def = XDocument.Parse(xml).Root;
            foreach (XElement d in def.Descendants("RSR_SX_DATAPROVIDER"))
            {
                string name = (string)d.Element("NAME") ?? "";
                var request = d.Elements("REQUEST").Elements("PRPTIES").Elements("RRX_PROPERTIES");
                Func<string, string> property = id => (string)d.Element(id) ?? request.Where(p => (string)p.Element("ID") == id).Select(p => (string)p.Element("VALUE")).FirstOrDefault();
                if (name == "" || page.DataProviders.ContainsKey(name) || property("QUERY") == null) continue;
                var r = new SelectorRequest(new XElement("R",
                    Param("DATA_PROVIDER", name), Param("QUERY", property("QUERY")), Param("INFOCUBE", property("INFOCUBE") ?? "")).ToString());
                SetDataProvider(page, r);
                AnalysisDataProvider dp = page.DataProviders[name];
                foreach (XElement dim in d.Elements("REQUEST").Elements("DIM").Elements("RRX_XLS_DIM").OrderBy(e => int.TryParse((string)e.Element("POSIT"), out int p) ? p : 0))
                {
                    string iobj = (string)dim.Element("IOBJNM") ?? "";
                    if (dp.Cube.Fields.ContainsKey(iobj) || iobj == Cube.Structure) dp.State.Move(iobj, (string)dim.Element("AXIS"), 0);
                }
            }
        }

        private static XElement Param(string name, string value)
        {
            return new XElement("P", new XElement("Name", name), new XElement("Index", 0), new XElement("Value", value));
        }

        private static XElement SaveView(Session session, AnalysisPage page, AnalysisDataProvider dp, SelectorRequest r)
        {
            if (dp == null || dp.Cube == null) throw new AbapError("X_MESSAGE", "Data provider " + r["DATA_PROVIDER"] + " does not exist");
            string name = r["TECH_NAME"];
            if (FindView(name) != null && r["OVERWRITE"] != "X")
                return new XElement("PAGE", Messages(new[] { Message("E", "Query view " + name + " already exists") }));
            string key = FindView(name) != null ? Store.Keys("VIEW").First(k => ((Row)Store.Get("VIEW", k)).Text("TECHNAME") == name || k == name) : name;
            Store.Put("VIEW", key, new Row
            {
                ["TECHNAME"] = name, ["TEXT"] = r["DESCRIPTION"], ["INFOPROV"] = dp.Cube.Name, ["QUERY"] = dp.Query,
                ["LAST_CHANGED"] = DateTime.UtcNow.ToString("yyyyMMddHHmmss"), ["LAST_CHANGED_BY"] = session.User,
                ["NAVSTATE"] = dp.State.Save(),
            });
            return null;
        }

        // ---- the page (GET_TEMPLATE) ----

        private static XElement PageXml(AnalysisPage page)
        {
            return new XElement("PAGE",
                new XElement("PAGENO", 1),
                new XElement("T_DATAPROVIDER", page.DataProviders.Values.Where(dp => dp.Cube != null).Select(DataProviderXml)),
                VariableContainer("S_VARIABLECONTAINER", page, new XElement[0]));
        }

        private static XElement DataProviderXml(AnalysisDataProvider dp)
        {
            NavState s = dp.State;
            var dims = new List<XElement>();
            var members = new List<XElement>();
            var all = dp.Cube.Fields.Keys.Concat(new[] { Cube.Structure });
            foreach (string iobj in all)
            {
                bool structure = iobj == Cube.Structure;
                string axis = s.AxisOf(iobj);
                List<string> list = axis == "X" ? s.Columns : axis == "Y" ? s.Rows : s.Free;
                if (!list.Contains(iobj)) { s.Free.Add(iobj); list = s.Free; }
                string presentation;
                s.Presentation.TryGetValue(iobj, out presentation);
                dims.Add(new XElement("RRX_XLS_DIM",
                    new XElement("IOBJNM", iobj), new XElement("IOBJTXT", Cube.InfoObjectText(iobj)),
                    new XElement("SUMABLE", structure ? "" : "X"), new XElement("IS_STRUCTURE", structure ? "X" : ""),
                    new XElement("AXIS", axis), new XElement("POSIT", list.IndexOf(iobj) + 1),
                    new XElement("NOSUMS", s.NoResults.Contains(iobj) ? "U" : ""), new XElement("IOBJPRSNT", presentation ?? "1"),
                    new XElement("STRT_LVL", 0), new XElement("HRY_ACTIVE", s.HierarchyIobj == iobj ? "X" : ""),
                    new XElement("HIENM", s.HierarchyIobj == iobj ? (string)Cube.Hierarchy(iobj).Attribute("HIENM") : ""),
                    new XElement("S_TYP", s.SortIobj == iobj && s.SortType != "" ? s.SortType : "K"), new XElement("S_DIR", s.SortIobj == iobj ? s.SortDir : "A"),
                    new XElement("CONTAINS_KYF", structure ? "X" : ""), new XElement("ACTIVE_SELECTION", s.Filters.ContainsKey(iobj) ? "X" : ""),
                    new XElement("MAXTLEVEL", 0), new XElement("MINTLEVEL", 0), new XElement("HIESID", 0)));
            }
            int posit = 0;
            foreach (KeyFigure kf in dp.Cube.KeyFigures.Concat(dp.Formulas))
                members.Add(new XElement("RSR_XLS_S_MEM", new XElement("IOBJNM", Cube.Structure), new XElement("CHAVL", kf.Eltuid),
                    new XElement("CHAVLTXT", kf.Text), new XElement("POSIT", posit++), new XElement("HIDDEN", ""), new XElement("MEM_TYPE", kf.Steps == null ? "S" : "C"),
                    new XElement("DRILLSTATE", "")));
            var cells = dp.Cube.KeyFigures.Concat(dp.Formulas).Select(kf => new XElement("RRX_CEL", new XElement("ELTUID1", kf.Eltuid),
                new XElement("ELTUID2", "0000000000000000000000000"), new XElement("NUM_SCALE", "0"), new XElement("NUM_PREC", kf.Decimals),
                new XElement("EMPHASIS", ""), new XElement("PLEVEL", ""), new XElement("CUMUL", ""), new XElement("LAGGR", "00"),
                new XElement("NSUBR", ""), new XElement("FLAT_S_TYP", "K"), new XElement("FLAT_S_DIR", "A")));
            var properties = new Dictionary<string, string>(s.Properties)
            {
                ["QUERY"] = dp.Query, ["INFOCUBE"] = dp.Cube.Name, ["DESCRIPTION"] = dp.Text,
            };
            return new XElement("RSR_SX_DATAPROVIDER",
                new XElement("NAME", dp.Name),
                new XElement("REQUEST",
                    new XElement("DIM", dims), new XElement("MEM", members), new XElement("CON"), new XElement("FAC"), new XElement("ATR"),
                    new XElement("CEL", cells), new XElement("DRILL"),
                    new XElement("PRPTIES", properties.Select(p => new XElement("RRX_PROPERTIES", new XElement("ID", p.Key), new XElement("VALUE", p.Value)))),
                    new XElement("VAR"), new XElement("HANDLE", "0001"),
                    new XElement("STATE", new XElement("TEMP_QUERY", 0),
                        new XElement("N_CHARS_ON_ROWS", s.Rows.Count(i => i != Cube.Structure)), new XElement("N_CHARS_ON_COLS", s.Columns.Count(i => i != Cube.Structure)),
                        new XElement("N_STRUC_ON_ROWS", s.Rows.Count(i => i == Cube.Structure)), new XElement("N_STRUC_ON_COLS", s.Columns.Count(i => i == Cube.Structure)),
                        new XElement("STRUC1_IOBJNM", Cube.Structure), new XElement("NEW_ROWS", (string)dp.QueryDef.Attribute("INPUT") ?? ""))),
                new XElement("RESULT", new XElement("MAX_X", 0), new XElement("MAX_Y", 0)),
                new XElement("QUERY", dp.Query), new XElement("INFOCUBE", dp.Cube.Name), new XElement("INFOCUBETEXT", dp.Cube.Text));
        }

        // ---- variables ----

        private static IEnumerable<XElement> VariableDefinitions(AnalysisPage page)
        {
            return page.Variables.Keys.Select(v => Cube.MasterData.Elements("VARIABLE").FirstOrDefault(e => (string)e.Attribute("VNAM") == v)).Where(e => e != null);
        }

        private static bool Mandatory(AnalysisPage page, string vnam)
        {
            return page.DataProviders.Values.Any(dp => dp.QueryDef != null && NavState.Split((string)dp.QueryDef.Attribute("MANDATORY")).Contains(vnam));
        }

        private static XElement VariableContainer(string element, AnalysisPage page, IEnumerable<XElement> messages)
        {
            var defs = VariableDefinitions(page).ToList();
            return new XElement(element,
                new XElement("NECESSARY", defs.Count > 0 && !page.VariablesSubmitted ? "X" : ""),
                new XElement("POSSIBLE", defs.Count > 0 ? "X" : ""),
                new XElement("T_DEFINITION", defs.Select(v =>
                {
                    string vnam = (string)v.Attribute("VNAM"), iobj = (string)v.Attribute("IOBJNM");
                    return new XElement("RSR_S_VARIABLE_DEFINITION", VarId(vnam), new XElement("HANDLE", "0001"),
                        new XElement("VARTYP", (string)v.Attribute("KIND") == "HNODE" ? "2" : "1"), new XElement("VPARSEL", (string)v.Attribute("VPARSEL")),
                        new XElement("ENTRYTP", Mandatory(page, vnam) ? "1" : "0"), new XElement("VNAM", vnam), new XElement("VTXT", (string)v.Attribute("TEXT")),
                        new XElement("HELP_AVAIL", "X"), new XElement("IOBJNM", iobj), new XElement("IOBJTXT", Cube.InfoObjectText(iobj)),
                        new XElement("OUTPUTLEN", "10"), new XElement("DATATP", "CHAR"), new XElement("PERSONALIZED", ""), new XElement("PRSNT1", "1"));
                })),
                new XElement("T_VALUE", defs.Select(v =>
                {
                    string vnam = (string)v.Attribute("VNAM"), iobj = (string)v.Attribute("IOBJNM");
                    return new XElement("RSR_S_VARIABLE_VALUES", VarId(vnam), new XElement("VALUES", page.Variables[vnam].Select(s =>
                        new XElement("RSRRANGEEXT", new XElement("SIGN", s.Sign), new XElement("OPT", s.Opt), new XElement("LOW", s.Low),
                            new XElement("LOW_EXT", s.Low), new XElement("HIGH", s.High), new XElement("HIGH_EXT", s.High),
                            new XElement("LOWTXT", Cube.ValueText(iobj, s.Low)), new XElement("HIGHTXT", s.High == "" ? "" : Cube.ValueText(iobj, s.High))))));
                })),
                new XElement("T_MESSAGE", messages));
        }

        private static XElement VarId(string vnam)
        {
            return new XElement("VAR_ID", new XElement("VNAM", vnam), new XElement("HANDLE", "0001"));
        }

        private static XElement Message(string type, string text)
        {
            return new XElement("RSR_XLS_SX_MESSAGE", new XElement("ZEILE", "1"), new XElement("MSGTY", type), new XElement("TXTNR", "001"),
                new XElement("ARBGB", "RSR_VARIABLES"), new XElement("TEXT", text));
        }

        private static XElement Messages(IEnumerable<XElement> messages) { return new XElement("T_MESSAGES", messages); }

        /// <summary>PROCESS_VARIABLES: VAR_CHECK checks the sent values, VAR_SUBMIT takes them when they pass (a mandatory variable needs a value).</summary>
        private static XElement ProcessVariables(AnalysisPage page, SelectorRequest r)
        {
            var sent = new Dictionary<string, List<Selection>>();
            foreach (int i in r.Indexes("VAR_ID"))
            {
                string id = r.Value("VAR_ID", i);
                string vnam = (id.Length > 30 ? id.Substring(0, 30) : id).Trim();
                if (!sent.ContainsKey(vnam)) sent[vnam] = new List<Selection>();
                string op = r.Value("VAR_OPERATOR", i), low = First(r.Value("VAR_VALUE_EXT", i), r.Value("VAR_VALUE_LOW_EXT", i));
                string high = r.Value("VAR_VALUE_HIGH_EXT", i);
                var sel = new Selection { Sign = r.Value("VAR_SIGN", i) == "E" ? "E" : "I", Opt = high != "" || op == "BT" ? "BT" : "EQ", Low = low, High = high };
                if (low != "" || high != "") sent[vnam].Add(sel);
            }
            var messages = new List<XElement>();
            foreach (XElement v in VariableDefinitions(page))
            {
                string vnam = (string)v.Attribute("VNAM"), iobj = (string)v.Attribute("IOBJNM");
                List<Selection> values;
                if (!sent.TryGetValue(vnam, out values)) values = new List<Selection>();
                if (values.Count == 0 && Mandatory(page, vnam))
                    messages.Add(Message("E", "Enter a value for variable " + (string)v.Attribute("TEXT")));
                foreach (Selection s in values)
                    foreach (string key in new[] { s.Low, s.High }.Where(k => k != ""))
                        if (!(Cube.ValueExists(iobj, key) || ((string)v.Attribute("KIND") == "HNODE" && Cube.ValueText(iobj, key) != key)))
                            messages.Add(Message("E", "Value " + key + " does not exist for " + Cube.InfoObjectText(iobj)));
            }
            if (messages.Count == 0 && r["SUBCMD"] == "VAR_SUBMIT")
            {
                foreach (XElement v in VariableDefinitions(page).ToList())
                {
                    string vnam = (string)v.Attribute("VNAM");
                    List<Selection> values;
                    page.Variables[vnam] = sent.TryGetValue(vnam, out values) ? values : new List<Selection>();
                }
                page.VariablesSubmitted = true;
            }
            return VariableContainer("CONTAINER", page, messages);
        }

        /// <summary>The filters the submitted variables put on the facts of a data provider.</summary>
        private static Dictionary<string, List<Selection>> VariableFilters(AnalysisPage page)
        {
            var filters = new Dictionary<string, List<Selection>>();
            foreach (XElement v in VariableDefinitions(page))
                if (page.Variables[(string)v.Attribute("VNAM")].Count > 0)
                    filters[(string)v.Attribute("IOBJNM")] = page.Variables[(string)v.Attribute("VNAM")];
            return filters;
        }

        // ---- variants (APPLICATION VARIANTS) ----

        private static XElement Variant(Session session, SelectorRequest r)
        {
            AnalysisPage page = Page(session, r["WORKBOOK_NAME"]);
            string prefix = session.User + "|" + r["APPNAME"] + "|";
            switch (r["CMD"])
            {
                case "GET_VARIANT_CATALOG":
                    return new XElement("VARIANTS", new XElement("T_CATALOG", Store.Keys("VARIANT").Where(k => k.StartsWith(prefix)).OrderBy(k => k).Select(k =>
                        new XElement("RSR_S_PARA_CATALOG", new XElement("PARAMNM", k.Substring(prefix.Length)),
                            new XElement("TXTLG", ((Row)Store.Get("VARIANT", k)).Text("TEXT")), new XElement("PERSONAL", "X")))));
                case "SAVE_VARIANT":
                    {
                        string name = new string(r["TEXT"].ToUpperInvariant().Select(c => char.IsLetterOrDigit(c) ? c : '_').ToArray());
                        Store.Put("VARIANT", prefix + name, new Row { ["TEXT"] = r["TEXT"], ["VALUES"] = page.Variables.ToDictionary(v => v.Key, v => new List<Selection>(v.Value)) });
                        return null;
                    }
                case "CHANGE_VARIANT":
                    {
                        var row = Store.Get("VARIANT", VariantKey(session, r)) as Row;
                        if (row != null) row["TEXT"] = r["TEXT"];
                        return null;
                    }
                case "DELETE_VARIANT":
                    Store.Remove("VARIANT", VariantKey(session, r));
                    return null;
                default: // SET_VARIANT_VALUES
                    {
                        var row = Store.Get("VARIANT", VariantKey(session, r)) as Row;
                        if (row == null) throw new AbapError("X_MESSAGE", "Variant " + r["OBJNM"] + " does not exist");
                        foreach (var v in (Dictionary<string, List<Selection>>)row["VALUES"])
                            if (page.Variables.ContainsKey(v.Key)) page.Variables[v.Key] = new List<Selection>(v.Value);
                        return VariableContainer("CONTAINER", page, new XElement[0]);
                    }
            }
        }

        /// <summary>The Store key of a variant: user, query and name; a command that names no query (SET_VARIANT_VALUES, DELETE_VARIANT) finds the user's variant by name.</summary>
        private static string VariantKey(Session session, SelectorRequest r)
        {
            if (r["APPNAME"] != "") return session.User + "|" + r["APPNAME"] + "|" + r["OBJNM"];
            return Store.Keys("VARIANT").FirstOrDefault(k => k.StartsWith(session.User + "|") && k.EndsWith("|" + r["OBJNM"])) ?? "";
        }

        // ---- RSR_NET_RESULTSET_GET ----

        private static void ResultSetGet(Session session, RfcCall call)
        {
            AnalysisPage page = Page(session, call.Text("I_APPLICATION"));
            AnalysisDataProvider dp;
            if (!page.DataProviders.TryGetValue(call.Text("I_DATAPROVIDERNM"), out dp))
                throw new AbapError("X_MESSAGE", "Data provider " + call.Text("I_DATAPROVIDERNM") + " does not exist");
            ResultSet result = dp.Cube == null ? null : new ResultSet(dp.Cube, dp.State, VariableFilters(page), page.DecimalSeparator, dp.Formulas);
            List<Row> grid = call.Table("E_T_GRID");
            grid.Clear();
            foreach (GridCell c in result == null ? new List<GridCell>() : result.Cells)
                grid.Add(new Row
                {
                    ["X"] = c.X, ["Y"] = c.Y, ["DATA"] = c.Text, ["CONTENT"] = c.Type.ToString(CultureInfo.InvariantCulture), ["TLEVEL"] = c.TLevel,
                    ["CHAVL_EXT"] = c.Value, ["IOBJNM"] = c.Iobjnm, ["ELTUID1"] = c.Eltuid1, ["ELTUID2"] = c.Type == GridCell.Data ? "0000000000000000000000000" : "",
                    ["ROW"] = c.Row, ["COLUMN"] = c.Column, ["NODE_IOBJNM"] = c.NodeIobjnm, ["INPUT"] = "",
                });
            call.Table("E_T_RANGES").Clear();
            call.Table("E_T_SYMBOLS").Clear();
            call.Table("E_T_TEXT").Clear();
            call.Table("E_T_TXT_ELEMENTS").Clear();
            call.Set("E_MAX_X", result == null ? 0 : result.MaxX);
            call.Set("E_MAX_Y", result == null ? 0 : result.MaxY);
            call.Set("E_EDITABLE", 0);
            call.Set("E_SUBRC", 0);
        }
    }
}
