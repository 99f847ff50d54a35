// Stand-in for the remote data-warehouse server (not the real server): the analysis commands of RSR_NET_INTERFACE
// (pages, data providers, navigation, variables, variants, views, a characteristic's values) and RSR_NET_RESULTSET_GET. A page is kept per
// session and workbook name; its data providers run the queries the query designer stored (see QueryDesignerFunctions)
// or those of data/facts.xml (see AnalysisCube.cs). Saved views go to the Store as kind VIEW (as the open/save
// services list them), variants as kind VARIANT; values typed into an input-ready query become facts of the cube.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    /// <summary>
    /// Registers, at module load, three handlers: one for RSR_NET_INTERFACE, one for
    /// RSR_NET_RESULTSET_GET and one for GET_MEMBERS. The RSR_NET_INTERFACE handler serves the
    /// analysis and variant commands and passes any other request to the handler that was
    /// registered under that name before it. Pages live in one static dictionary, keyed by session
    /// handle and workbook name and guarded by a lock. Each data provider on a page holds its query
    /// definition, its navigation state and a history stack; the stack takes one entry per user
    /// action, because GET_TEMPLATE clears the Stepped flags. Navigation commands change only that
    /// state, and RSR_NET_RESULTSET_GET builds the grid anew from it, together with the submitted
    /// variables and the query's fixed selections. VALUE_CHECK appends facts to the cube's shared
    /// fact list while holding a lock on that list.
    /// </summary>
    public class AnalysisDataProvider
    {
        public string Name, Query, Text;
        public Cube Cube;
        public XElement QueryDef;
        public NavState State;
        public readonly Stack<NavState> History = new Stack<NavState>();
        /// <summary>A step back is kept since the page was last fetched (GET_TEMPLATE): the commands of one user action (a dialog's OK sends each property as one) make one step.</summary>
        public bool Stepped;
        public readonly List<KeyFigure> Formulas = new List<KeyFigure>();
        /// <summary>The query's key figures and fixed filter.</summary>
        public List<KeyFigure> KeyFigures;
        public readonly Dictionary<string, List<Selection>> Fixed = new Dictionary<string, List<Selection>>();
        /// <summary>The query's structures of selections by element id, the name they have on the axes.</summary>
        public readonly Dictionary<string, SelectionStructure> Structures = new Dictionary<string, SelectionStructure>();
        /// <summary>The flags SET_PROVIDE_RESULT_OFFLINE and SET_REFERENCE_VIEW set.</summary>
        public string ResultOffline = "", ReferenceView = "";
        /// <summary>The conditions and exceptions of a query the designer stored, with their state.</summary>
        public readonly List<Condition> Conditions = new List<Condition>();
    }

    public class AnalysisPage
    {
        public readonly Dictionary<string, AnalysisDataProvider> DataProviders = new Dictionary<string, AnalysisDataProvider>();
        public readonly Dictionary<string, List<Selection>> Variables = new Dictionary<string, List<Selection>>();
        /// <summary>The variable screen's values as last checked, submitted or set from a variant (null: the submitted ones).</summary>
        public Dictionary<string, List<Selection>> Screen;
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
            "SET_REFERENCE_VIEW", "SET_PROVIDE_RESULT_OFFLINE", "PROCESS_VARIABLES", "CHECK_FORMULA", "SET_FORMULA", "INVOKE_SELECTOR",
            "SET_CONDITION_STATE", "SET_EXCEPTION_STATE",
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
                XElement answer = statistic ? null : application == "VARIANTS" ? Variant(session, request) : Command(session, request, call.Table("E_T_MESSAGE"));
                call.Set("E_OUTPUT", answer == null ? "" : new XElement("RESULT", answer).ToString(SaveOptions.DisableFormatting));
                call.Set("E_SUBRC", 0);
            });
            Functions.Register("RSR_NET_RESULTSET_GET", ResultSetGet);
            NetInterface.Register("GET_MEMBERS", "*", Members);
        }

        /// <summary>GET_MEMBERS: the values of a characteristic (DIMENSION) for an item's list; READ_MODE M all of its master data, else those posted in the InfoCube.</summary>
        private static XElement Members(Session session, NetRequest r)
        {
            string iobj = r["DIMENSION"];
            Cube cube = Cube.Find(r["INFOCUBE"]);
            var posted = new HashSet<string>();
            if (cube != null && cube.Fields.ContainsKey(iobj)) lock (cube.Facts) posted.UnionWith(cube.Facts.Select(f => cube.Value(f, iobj)));
            return new XElement("MEMBERS", (Cube.InfoObject(iobj)?.Elements("VALUE") ?? Enumerable.Empty<XElement>())
                .Where(v => r["READ_MODE"] == "M" || posted.Contains((string)v.Attribute("KEY")))
                .Select(v => new XElement("item", new XElement("CHAVL_INT", (string)v.Attribute("KEY")), new XElement("CHAVL_EXT", (string)v.Attribute("KEY")),
                    new XElement("TXTSH", (string)v.Attribute("TEXT")), new XElement("TXTMD", (string)v.Attribute("TEXT")), new XElement("TXTLG", (string)v.Attribute("TEXT")))));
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

        private static XElement Command(Session session, SelectorRequest r, List<Row> messages)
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
                    foreach (AnalysisDataProvider d in page.DataProviders.Values) d.Stepped = false;
                    return PageXml(page);
                case "SET_DATA_PROVIDER":
                case "RESET_DATA_PROVIDER":
                    SetDataProvider(page, r);
                    return null;
                case "INVOKE_SELECTOR": // the selector runs on the client; the SET_FILTER or REMOVE_FILTER of its result follows
                    return null;
                case "PAGE_FREE":
                    lock (msPages) msPages.Remove(session.Handle + "/" + r["WORKBOOK_NAME"]);
                    return null;
                case "PROCESS_VARIABLES":
                    return ProcessVariables(page, r);
                case "SAVE":
                    return SaveView(session, page, dp, r);
            }
            // An item's properties dialog names the item and its data provider but no workbook: nothing to keep here.
            if (dp == null && cmd == "SET_PROPERTIES" && r["ITEM_NAME"] != "") return null;
            if (dp == null || dp.Cube == null) throw new AbapError("X_MESSAGE", "Data provider " + r["DATA_PROVIDER"] + " has no query");
            if (cmd == "CHECK_FORMULA" || cmd == "SET_FORMULA") return Formula(dp, r, cmd == "SET_FORMULA");
            if (cmd == "VALUE_CHECK")
            {
                ValueCheck(page, dp, r, messages);
                return null;
            }
            if (cmd == "SET_PROVIDE_RESULT_OFFLINE" || cmd == "SET_REFERENCE_VIEW")
            {
                if (cmd == "SET_REFERENCE_VIEW") dp.ReferenceView = r["RQV"];
                else dp.ResultOffline = r["PROFF"];
                return null;
            }
            if (cmd == "SET_CONDITION_STATE" || cmd == "SET_EXCEPTION_STATE")
            {
                Condition c = dp.Conditions.FirstOrDefault(x => x.Eltuid == r[cmd == "SET_CONDITION_STATE" ? "CONDITION_ID" : "EXCEPTION_ID"]);
                if (c != null) c.Active = r["ACTIVE"];
                return null;
            }
            if (cmd == "BACK")
            {
                if (dp.History.Count > 0) dp.State = dp.History.Pop();
                return null;
            }
            if (!dp.Stepped) dp.History.Push(dp.State.Copy());
            dp.Stepped = true;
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
            var known = dp.KeyFigures.Concat(dp.Formulas).Select(k => k.Eltuid).ToList();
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
                FindQuery(dp, QueryName(view.Text("QUERY")), "");
                if (dp.QueryDef == null) throw new AbapError("X_MESSAGE", "Query of view " + r["DATA_PROVIDER_ID"] + " does not exist");
                if (view.Text("NAVSTATE") != "") dp.State = NavState.Load(view.Text("NAVSTATE"));
                dp.Text = view.Text("TEXT");
            }
            else
            {
                string query = r["QUERY"];
                if (query.Contains("/!")) query = "";
                if (query != "" || r["GENUNIID"] != "") FindQuery(dp, query, r["GENUNIID"]);
                if (dp.QueryDef == null)
                {
                    dp.Cube = Cube.Find(r["INFOCUBE"]);
                    if (dp.Cube == null) throw new AbapError("X_MESSAGE", "Query " + r["QUERY"] + " does not exist");
                    dp.QueryDef = new XElement("QUERY", new XAttribute("COMPID", "!" + dp.Cube.Name), new XAttribute("TEXT", dp.Cube.Text),
                        new XAttribute("ROWS", ""), new XAttribute("FREE", string.Join(" ", dp.Cube.Fields.Keys)));
                    dp.KeyFigures = dp.Cube.KeyFigures;
                    dp.State = NavState.FromQuery(dp.QueryDef);
                }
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

        /// <summary>
        /// Sets the query of a data provider with its start state: one the query designer stored (by technical name or
        /// GENUNIID), else one of facts.xml; the variables and input readiness of the facts.xml query of that name stay.
        /// </summary>
        private static void FindQuery(AnalysisDataProvider dp, string name, string genUniId)
        {
            Cube cube = null;
            XElement known = name == "" ? null : Cube.FindQuery(name, out cube);
            if (!DesignerQuery(dp, name, genUniId))
            {
                dp.QueryDef = known;
                dp.Cube = cube;
                if (known == null) return;
                dp.KeyFigures = cube.KeyFigures;
                dp.State = NavState.FromQuery(known);
                return;
            }
            if (known != null)
                foreach (string a in new[] { "VARIABLES", "MANDATORY", "INPUT" }) dp.QueryDef.SetAttributeValue(a, (string)known.Attribute(a));
        }

        // ---- queries the query designer stored (QueryDesignerFunctions keeps each element's tables under Store kind QD_ELEMENT) ----

        private static Dictionary<string, List<Row>> Element(string uid)
        {
            return uid == "" ? null : Store.Get("QD_ELEMENT", uid) as Dictionary<string, List<Row>>;
        }

        private static List<Row> Rows(Dictionary<string, List<Row>> element, string table)
        {
            List<Row> rows;
            return element != null && element.TryGetValue(table, out rows) ? rows : new List<Row>();
        }

        /// <summary>The ELTXREF rows of an element in their order (POSN).</summary>
        private static IEnumerable<Row> Refs(Dictionary<string, List<Row>> element)
        {
            return Rows(element, "ELTXREF").OrderBy(x => ParseInt(x.Text("POSN")));
        }

        /// <summary>
        /// The stored query: its sheet (or the query itself in the older layout) puts characteristics on ROW, COL and AGG and
        /// its structures on ROW or COL: the key figure structure, or one whose members restrict characteristics alone, named by its
        /// element id; the constant values of the characteristics' ranges on the sheet and in
        /// its filter (SOB) restrict the data, fixed in the selection space (SOTP 0, 1, 3), else as the start filter.
        /// </summary>
        private static bool DesignerQuery(AnalysisDataProvider dp, string name, string genUniId)
        {
            string uid = Store.Keys("QD_ELEMENT").FirstOrDefault(k => Rows(Element(k), "ELTDIR").Any(e => e.Text("DEFTP") == "REP")
                && (name != "" ? Rows(Element(k), "COMPDIR").Any(c => string.Equals(c.Text("COMPID"), name, StringComparison.OrdinalIgnoreCase))
                               : Rows(Element(k), "COMPIC").Any(c => c.Text("GENUNIID") == genUniId)));
            var query = Element(uid ?? "");
            Cube cube = query == null ? null : Cube.Find(Rows(query, "COMPIC").Select(c => c.Text("INFOCUBE")).FirstOrDefault() ?? "");
            if (cube == null) return false;
            var axes = new Dictionary<string, List<string>> { ["ROW"] = new List<string>(), ["COL"] = new List<string>(), ["AGG"] = new List<string>() };
            var selections = new List<Dictionary<string, List<Row>>>();
            var start = new Dictionary<string, List<Selection>>();
            dp.KeyFigures = new List<KeyFigure>();
            dp.Fixed.Clear();
            dp.Structures.Clear();
            foreach (Row x in Refs(query).Concat(Refs(query).Where(x => x.Text("LAYTP") == "SHT").SelectMany(x => Refs(Element(x.Text("TELTUID"))))))
            {
                var e = Element(x.Text("TELTUID"));
                if (x.Text("LAYTP") == "SOB") selections.AddRange(Refs(e).Select(s => Element(s.Text("TELTUID"))));
                if (!axes.ContainsKey(x.Text("LAYTP"))) continue;
                if (Rows(e, "ELTDIR").Any(d => d.Text("DEFTP") == "STR"))
                {
                    List<string> members = Refs(e).Select(m => m.Text("TELTUID")).ToList();
                    List<Row> ranges = members.SelectMany(m => Rows(Element(m), "RANGE")).ToList();
                    if (ranges.Any(r => r.Text("IOBJNM") == Cube.Structure) || !ranges.Any(r => cube.Fields.ContainsKey(r.Text("IOBJNM"))))
                    {
                        axes[x.Text("LAYTP")].Add(Cube.Structure);
                        foreach (string m in members) AddKeyFigure(dp, cube, m);
                        continue;
                    }
                    // a structure whose members restrict characteristics alone: its selections (not its formulas) are the lines of its axis
                    string title = Rows(e, "ELTDIR")[0].Text("TXTLG"); // empty for the designer's default text
                    var structure = dp.Structures[x.Text("TELTUID")] = new SelectionStructure { Text = title != "" ? title : "Structure" };
                    axes[x.Text("LAYTP")].Add(x.Text("TELTUID"));
                    foreach (string m in members)
                    {
                        var me = Element(m);
                        if (!Rows(me, "ELTDIR").Any(d => d.Text("DEFTP") == "SEL")) continue;
                        Dictionary<string, List<Selection>> filter = Filter(cube, Rows(me, "RANGE"));
                        string text = Rows(me, "ELTDIR")[0].Text("TXTLG"); // empty for the designer's default text: the text of its first value
                        if (text == "" && filter.Count > 0) text = Cube.ValueText(filter.First().Key, filter.First().Value[0].Low);
                        structure.Members.Add(new KeyFigure { Eltuid = m, Text = text, Filter = filter });
                    }
                    continue;
                }
                string iobj = Rows(e, "SELECT").Select(r => r.Text("IOBJNM")).FirstOrDefault(i => cube.Fields.ContainsKey(i));
                if (iobj != null && !axes.Values.Any(a => a.Contains(iobj))) axes[x.Text("LAYTP")].Add(iobj);
                selections.Add(e);
            }
            foreach (Row r in selections.Distinct().SelectMany(e => Rows(e, "RANGE")).Where(r => cube.Fields.ContainsKey(r.Text("IOBJNM")) && ParseInt(r.Text("LOWFLAG")) <= 1))
            {
                var target = ParseInt(r.Text("SOTP")) == 2 ? start : dp.Fixed;
                if (!target.ContainsKey(r.Text("IOBJNM"))) target[r.Text("IOBJNM")] = new List<Selection>();
                target[r.Text("IOBJNM")].Add(Range(r));
            }
            dp.Cube = cube;
            dp.QueryDef = new XElement("QUERY", new XAttribute("COMPID", Rows(query, "COMPDIR").Select(c => c.Text("COMPID")).FirstOrDefault() ?? name),
                new XAttribute("TEXT", Rows(query, "ELTDIR")[0].Text("TXTLG")),
                new XAttribute("ROWS", string.Join(" ", axes["ROW"])), new XAttribute("COLUMNS", string.Join(" ", axes["COL"])),
                new XAttribute("FREE", string.Join(" ", axes["AGG"])));
            dp.State = NavState.FromQuery(dp.QueryDef);
            foreach (var f in start) dp.State.Filters[f.Key] = f.Value;
            ReadConditions(dp, query);
            return true;
        }

        /// <summary>
        /// The query's conditions and exceptions (selections of subtype CON and EXC) with their state (SELECT ACTIVE): a value line (1VALUE)
        /// of a condition takes the key figure of the structure member (1STRUC) of its term, those of an exception the member it is defined on (none: all).
        /// </summary>
        private static void ReadConditions(AnalysisDataProvider dp, Dictionary<string, List<Row>> query)
        {
            dp.Conditions.Clear();
            foreach (Row x in Refs(query))
            {
                var e = Element(x.Text("TELTUID"));
                string kind = Rows(e, "ELTDIR").Select(d => d.Text("SUBDEFTP")).FirstOrDefault();
                if (kind != "CON" && kind != "EXC") continue;
                var c = new Condition { Eltuid = x.Text("TELTUID"), Exception = kind == "EXC", Text = Rows(e, "ELTDIR")[0].Text("TXTLG"),
                    Active = Rows(e, "SELECT").Select(s => s.Text("ACTIVE")).FirstOrDefault() ?? "" };
                List<Row> ranges = Rows(e, "RANGE");
                foreach (Row v in ranges.Where(r => r.Text("FACIOBJNM") == "1VALUE"))
                {
                    string member = ranges.Where(r => r.Text("FACIOBJNM") == "1STRUC" && r.Text("LOW") != "" && (c.Exception || r.Text("TERM") == v.Text("TERM")))
                        .Select(r => r.Text("LOW")).FirstOrDefault();
                    c.Lines.Add(new ConditionLine { KeyFigure = dp.KeyFigures.FirstOrDefault(k => k.Uid == member), Opt = v.Text("OPT"), Low = v.Text("LOW"), High = v.Text("HIGH"),
                        AlertLevel = v.Text("ALERTLEVEL") });
                }
                dp.Conditions.Add(c);
            }
        }

        private static Selection Range(Row r)
        {
            return new Selection { Sign = r.Text("SIGN") == "E" ? "E" : "I", Opt = r.Text("OPT") == "BT" ? "BT" : "EQ", Low = r.Text("LOW"), High = r.Text("HIGH") };
        }

        /// <summary>A member of the key figure structure: a selection of a key figure (1KYFNM), restricted by its other ranges; a basic one keeps the cube's key figure id.</summary>
        private static void AddKeyFigure(AnalysisDataProvider dp, Cube cube, string uid)
        {
            var e = Element(uid);
            List<Row> ranges = Rows(e, "RANGE");
            string text = Rows(e, "ELTDIR").Select(d => d.Text("TXTLG")).FirstOrDefault() ?? "";
            Row kfRange = ranges.FirstOrDefault(r => r.Text("IOBJNM") == Cube.Structure);
            // a member that uses a reusable restricted key figure (LOWFLAG 2, its uid as LOW) takes its key figure, restriction and text
            var used = kfRange != null && kfRange.Text("LOWFLAG") == "2" ? Element(kfRange.Text("LOW")) : null;
            if (used != null)
            {
                List<Row> usedRanges = Rows(used, "RANGE");
                ranges = ranges.Concat(usedRanges).ToList();
                kfRange = usedRanges.FirstOrDefault(r => r.Text("IOBJNM") == Cube.Structure);
                if (text == "") text = Rows(used, "ELTDIR").Select(d => d.Text("TXTLG")).FirstOrDefault() ?? "";
            }
            XElement names = (Data.Document("querydesigner") ?? new XElement("QUERYDESIGNER")).Elements("CUBE").Where(c => (string)c.Attribute("INFOCUBE") == cube.Name).Elements("KEYFIGURE")
                .FirstOrDefault(k => kfRange != null && (string)k.Attribute("IOBJNM") == kfRange.Text("LOW"));
            KeyFigure basic = kfRange == null ? null : cube.KeyFigures.FirstOrDefault(k => k.Field == kfRange.Text("LOW") || (names != null && k.Field == (string)names.Attribute("FIELD")));
            if (basic == null) return;
            var filter = Filter(cube, ranges);
            bool own = filter.Count == 0 && !dp.KeyFigures.Any(k => k.Eltuid == basic.Eltuid);
            dp.KeyFigures.Add(new KeyFigure { Eltuid = own ? basic.Eltuid : uid, Uid = uid, Field = basic.Field, Text = text != "" ? text : basic.Text, Decimals = basic.Decimals,
                Filter = filter.Count > 0 ? filter : null });
        }

        /// <summary>The constant values of an element's ranges on the cube's characteristics.</summary>
        private static Dictionary<string, List<Selection>> Filter(Cube cube, List<Row> ranges)
        {
            var filter = new Dictionary<string, List<Selection>>();
            foreach (Row r in ranges.Where(r => cube.Fields.ContainsKey(r.Text("IOBJNM")) && ParseInt(r.Text("LOWFLAG")) <= 1))
            {
                if (!filter.ContainsKey(r.Text("IOBJNM"))) filter[r.Text("IOBJNM")] = new List<Selection>();
                filter[r.Text("IOBJNM")].Add(Range(r));
            }
            return filter;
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
        /// InfoCube) or with their request state (query and InfoCube among its properties, the characteristics' axes and
        /// filters), with their flags, as a workbook opened again holds them.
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
                foreach (XElement con in d.Elements("REQUEST").Elements("CON").Elements("RRX_CON").Where(c => (string)c.Element("CONTYPE") == "3" && dp.Cube.Fields.ContainsKey((string)c.Element("IOBJNM") ?? "")))
                    dp.State.Filters[(string)con.Element("IOBJNM")] = d.Elements("REQUEST").Elements("FAC").Elements("RRX_FAC").Where(f => (string)f.Element("ELTUID") == (string)con.Element("ELTUID"))
                        .Select(f => new Selection { Sign = (string)f.Element("SIGN") ?? "I", Opt = (string)f.Element("OPT") ?? "EQ", Low = (string)f.Element("LOW") ?? "", High = (string)f.Element("HIGH") ?? "" }).ToList();
                dp.ReferenceView = (string)d.Element("RQV") ?? "";
                dp.ResultOffline = (string)d.Element("PROFF") ?? "";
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
            var all = dp.Cube.Fields.Keys.Concat(new[] { Cube.Structure }).Concat(dp.Structures.Keys);
            foreach (string iobj in all)
            {
                bool structure = iobj == Cube.Structure || dp.Structures.ContainsKey(iobj);
                string axis = s.AxisOf(iobj);
                List<string> list = axis == "X" ? s.Columns : axis == "Y" ? s.Rows : s.Free;
                if (!list.Contains(iobj)) { s.Free.Add(iobj); list = s.Free; }
                string presentation;
                s.Presentation.TryGetValue(iobj, out presentation);
                dims.Add(new XElement("RRX_XLS_DIM",
                    new XElement("IOBJNM", iobj), new XElement("IOBJTXT", dp.Structures.ContainsKey(iobj) ? dp.Structures[iobj].Text : Cube.InfoObjectText(iobj)),
                    new XElement("SUMABLE", structure ? "" : "X"), new XElement("IS_STRUCTURE", structure ? "X" : ""),
                    new XElement("AXIS", axis), new XElement("POSIT", list.IndexOf(iobj) + 1),
                    new XElement("NOSUMS", s.NoResults.Contains(iobj) ? "U" : ""), new XElement("IOBJPRSNT", presentation ?? "1"),
                    new XElement("STRT_LVL", 0), new XElement("HRY_ACTIVE", s.HierarchyIobj == iobj ? "X" : ""),
                    new XElement("HIENM", s.HierarchyIobj == iobj ? (string)Cube.Hierarchy(iobj).Attribute("HIENM") : ""),
                    new XElement("S_TYP", s.SortIobj == iobj && s.SortType != "" ? s.SortType : "K"), new XElement("S_DIR", s.SortIobj == iobj ? s.SortDir : "A"),
                    new XElement("CONTAINS_KYF", iobj == Cube.Structure ? "X" : ""), new XElement("ACTIVE_SELECTION", s.Filters.ContainsKey(iobj) ? "X" : ""),
                    new XElement("MAXTLEVEL", 0), new XElement("MINTLEVEL", 0), new XElement("HIESID", 0)));
            }
            int posit = 0;
            foreach (KeyFigure kf in dp.KeyFigures.Concat(dp.Formulas))
                members.Add(new XElement("RSR_XLS_S_MEM", new XElement("IOBJNM", Cube.Structure), new XElement("CHAVL", kf.Eltuid),
                    new XElement("CHAVLTXT", kf.Text), new XElement("POSIT", posit++), new XElement("HIDDEN", ""), new XElement("MEM_TYPE", kf.Steps == null ? "S" : "C"),
                    new XElement("DRILLSTATE", "")));
            foreach (var st in dp.Structures)
                members.AddRange(st.Value.Members.Select((m, i) => new XElement("RSR_XLS_S_MEM", new XElement("IOBJNM", st.Key), new XElement("CHAVL", m.Eltuid),
                    new XElement("CHAVLTXT", m.Text), new XElement("POSIT", i), new XElement("HIDDEN", ""), new XElement("MEM_TYPE", "S"), new XElement("DRILLSTATE", ""))));
            var cells = dp.KeyFigures.Concat(dp.Formulas).Select(kf => new XElement("RRX_CEL", new XElement("ELTUID1", kf.Eltuid),
                new XElement("ELTUID2", "0000000000000000000000000"), new XElement("NUM_SCALE", "0"), new XElement("NUM_PREC", kf.Decimals),
                new XElement("EMPHASIS", ""), new XElement("PLEVEL", ""), new XElement("CUMUL", ""), new XElement("LAGGR", "00"),
                new XElement("NSUBR", ""), new XElement("FLAT_S_TYP", "K"), new XElement("FLAT_S_DIR", "A")));
            // The filters on the characteristics (CONTYPE 3), their selections as factors, as BExApi's BExFilters reads them.
            var filters = s.Filters.Where(f => dp.Cube.Fields.ContainsKey(f.Key)).ToList();
            var properties = new Dictionary<string, string>(s.Properties)
            {
                ["QUERY"] = dp.Query, ["INFOCUBE"] = dp.Cube.Name, ["DESCRIPTION"] = dp.Text,
            };
            return new XElement("RSR_SX_DATAPROVIDER",
                new XElement("NAME", dp.Name),
                new XElement("REQUEST",
                    new XElement("DIM", dims), new XElement("MEM", members),
                    new XElement("CON", dp.Formulas.Select(f => new XElement("RRX_CON", new XElement("ELTUID", f.Eltuid), new XElement("DESCRIPTION", f.Text), new XElement("IOBJNM", Cube.Structure))),
                        filters.Select(f => new XElement("RRX_CON", new XElement("ELTUID", f.Key), new XElement("CONTYPE", 3), new XElement("IOBJNM", f.Key))),
                        dp.Conditions.Select(c => new XElement("RRX_CON", new XElement("ELTUID", c.Eltuid), new XElement("DESCRIPTION", c.Text), new XElement("ACTIVE", c.Active),
                            new XElement("CONTYPE", c.Exception ? 2 : 1), new XElement("IOBJNM", "")))),
                    new XElement("FAC", dp.Formulas.SelectMany(f => f.Steps.Select(step => new XElement("RRX_FAC", new XElement("ELTUID", f.Eltuid), new XElement("IOBJNM", Cube.Structure),
                        new XElement("ATTRINM", step.Value[0]), new XElement("FACTOR", step.Key), new XElement("LOW", step.Value[2]), new XElement("HIGH", step.Value[4]),
                        new XElement("LOWEXT", step.Value[1]), new XElement("HIGHEXT", step.Value[3])))),
                        filters.SelectMany(f => f.Value.Select((v, i) => new XElement("RRX_FAC", new XElement("ELTUID", f.Key), new XElement("IOBJNM", f.Key), new XElement("TERM", 1),
                            new XElement("FACTOR", i.ToString("D4")), new XElement("SIGN", v.Sign), new XElement("OPT", v.Opt), new XElement("LOW", v.Low), new XElement("HIGH", v.High),
                            new XElement("LOWFLAG", 1), new XElement("HIGHFLAG", v.High == "" ? 0 : v.Opt == "EQ" ? 4 : 1),
                            new XElement("LOWEXT", v.Low), new XElement("HIGHEXT", v.High), new XElement("LOWTXTLG", Cube.ValueText(f.Key, v.Low)),
                            new XElement("HIGHTXTLG", v.High == "" ? "" : Cube.ValueText(f.Key, v.High)))))), new XElement("ATR"),
                    new XElement("CEL", cells), new XElement("DRILL"),
                    new XElement("PRPTIES", properties.Select(p => new XElement("RRX_PROPERTIES", new XElement("ID", p.Key), new XElement("VALUE", p.Value)))),
                    new XElement("VAR"), new XElement("HANDLE", "0001"),
                    new XElement("STATE", new XElement("TEMP_QUERY", 0),
                        new XElement("N_CHARS_ON_ROWS", s.Rows.Count(i => dp.Cube.Fields.ContainsKey(i))), new XElement("N_CHARS_ON_COLS", s.Columns.Count(i => dp.Cube.Fields.ContainsKey(i))),
                        new XElement("N_STRUC_ON_ROWS", s.Rows.Count(i => !dp.Cube.Fields.ContainsKey(i))), new XElement("N_STRUC_ON_COLS", s.Columns.Count(i => !dp.Cube.Fields.ContainsKey(i))),
                        new XElement("STRUC1_IOBJNM", Cube.Structure), new XElement("NEW_ROWS", (string)dp.QueryDef.Attribute("INPUT") ?? ""),
                        new XElement("INPUTMODE", (string)dp.QueryDef.Attribute("INPUT") == "X" ? "1" : ""))),
                new XElement("RESULT", new XElement("MAX_X", 0), new XElement("MAX_Y", 0)), new XElement("PROFF", dp.ResultOffline), new XElement("RQV", dp.ReferenceView),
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

        /// <summary>The variables with their values: the screen's (a check's, a variant's) in a CONTAINER, the submitted ones in the page.</summary>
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
                    return new XElement("RSR_S_VARIABLE_VALUES", VarId(vnam), new XElement("VALUES", (element == "CONTAINER" ? ScreenValues(page, vnam) : page.Variables[vnam]).Select(s =>
                        new XElement("RSRRANGEEXT", new XElement("SIGN", s.Sign), new XElement("OPT", s.Opt), new XElement("LOW", s.Low),
                            new XElement("LOW_EXT", s.Low), new XElement("HIGH", s.High), new XElement("HIGH_EXT", s.High),
                            new XElement("LOWTXT", Cube.ValueText(iobj, s.Low)), new XElement("HIGHTXT", s.High == "" ? "" : Cube.ValueText(iobj, s.High))))));
                })),
                new XElement("T_MESSAGE", messages));
        }

        private static List<Selection> ScreenValues(AnalysisPage page, string vnam)
        {
            List<Selection> values;
            return page.Screen != null && page.Screen.TryGetValue(vnam, out values) ? values : page.Variables[vnam];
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

        /// <summary>
        /// PROCESS_VARIABLES: VAR_CHECK checks the sent values and keeps them as the screen's, VAR_SUBMIT takes them when
        /// they pass (a mandatory variable needs a value); VAR_GET_F4_PARAMETERS gives a variable's value help.
        /// </summary>
        private static XElement ProcessVariables(AnalysisPage page, SelectorRequest r)
        {
            if (r["SUBCMD"] == "VAR_GET_F4_PARAMETERS") return F4Parameters(page, r["VAR_ID"]);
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
            page.Screen = VariableDefinitions(page).Select(v => (string)v.Attribute("VNAM")).ToDictionary(vnam => vnam, vnam => sent.ContainsKey(vnam) ? sent[vnam] : new List<Selection>());
            if (messages.Count == 0 && r["SUBCMD"] == "VAR_SUBMIT")
            {
                foreach (var v in page.Screen) page.Variables[v.Key] = v.Value;
                page.VariablesSubmitted = true;
            }
            return VariableContainer("CONTAINER", page, messages);
        }

        /// <summary>VAR_GET_F4_PARAMETERS: the value help of a variable (VAR_ID: name and handle) on its characteristic, the InfoProvider of a query that has it, the hierarchy of a node variable.</summary>
        private static XElement F4Parameters(AnalysisPage page, string id)
        {
            string vnam = (id.Length > 30 ? id.Substring(0, 30) : id).Trim();
            XElement v = VariableDefinitions(page).FirstOrDefault(e => (string)e.Attribute("VNAM") == vnam);
            if (v == null) throw new AbapError("X_MESSAGE", "Variable " + vnam + " does not exist");
            string iobj = (string)v.Attribute("IOBJNM");
            AnalysisDataProvider dp = page.DataProviders.Values.FirstOrDefault(d => d.Cube != null && d.Cube.Fields.ContainsKey(iobj));
            XElement h = (string)v.Attribute("KIND") == "HNODE" ? Cube.Hierarchy(iobj) : null;
            return new XElement("F4_PARAMETERS", VarId(vnam), new XElement("IOBJNM", iobj), new XElement("F4_MODE", "M"), new XElement("PRSNT1", "1"),
                new XElement("INFOPROV", dp == null ? "" : dp.Cube.Name), new XElement("KEY_DATE", DateTime.Today.ToString("yyyyMMdd", CultureInfo.InvariantCulture)),
                new XElement("VAR_TX_HIERARCHY", h == null ? null : new XElement("RRX_XLS_DIM", new XElement("IOBJNM", iobj), new XElement("HIENM", (string)h.Attribute("HIENM")),
                    new XElement("VERSION", (string)h.Attribute("VERSION")), new XElement("DATETO", (string)h.Attribute("DATETO")),
                    new XElement("HIESID", Cube.MasterData.Elements("HIERARCHY").ToList().IndexOf(h) + 1))),
                new XElement("VAR_TX_SELDR"));
        }

        /// <summary>The filters the submitted variables put on the facts of a data provider, one a variable (two on one characteristic both hold).</summary>
        private static IEnumerable<Dictionary<string, List<Selection>>> VariableFilters(AnalysisPage page)
        {
            return VariableDefinitions(page).Where(v => page.Variables[(string)v.Attribute("VNAM")].Count > 0)
                .Select(v => new Dictionary<string, List<Selection>> { [(string)v.Attribute("IOBJNM")] = page.Variables[(string)v.Attribute("VNAM")] }).ToList();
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
                        Store.Put("VARIANT", prefix + name, new Row { ["TEXT"] = r["TEXT"], ["VALUES"] = page.Variables.Keys.ToDictionary(v => v, v => new List<Selection>(ScreenValues(page, v))) });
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
                        page.Screen = page.Variables.Keys.ToDictionary(v => v, v => ScreenValues(page, v));
                        foreach (var v in (Dictionary<string, List<Selection>>)row["VALUES"])
                            if (page.Variables.ContainsKey(v.Key)) page.Screen[v.Key] = new List<Selection>(v.Value);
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

        private static ResultSet Result(AnalysisPage page, AnalysisDataProvider dp)
        {
            return new ResultSet(dp.Cube, dp.State, VariableFilters(page).Concat(new[] { dp.Fixed }), page.DecimalSeparator, dp.KeyFigures.Concat(dp.Formulas), dp.Structures, dp.Conditions);
        }

        // ---- input-ready queries (VALUE_CHECK) ----

        /// <summary>
        /// VALUE_CHECK: values typed into the grid become facts of the cube for the life of the process. A changed data cell
        /// (VALUE_c with index r: result column c, row r) gets the difference to its value; a new line below the grid gives
        /// NEW_VALUE n with its characteristic values #K_iobj n (keys) or #T_iobj n (texts), n counting the cells of the new
        /// lines row by row, so the key figure and the column's values are those of grid column n. A characteristic the cell
        /// does not name takes the single value it is restricted to, else none. Results, nodes and formulas take no input.
        /// </summary>
        private static void ValueCheck(AnalysisPage page, AnalysisDataProvider dp, SelectorRequest r, List<Row> messages)
        {
            ResultSet result = Result(page, dp);
            string separator = r["DECIMAL_SEPARATOR"] == "" ? page.DecimalSeparator : r["DECIMAL_SEPARATOR"];
            var headers = result.Cells.Where(c => c.Type == GridCell.ColumnKey || c.Type == GridCell.RowKey || c.Type == GridCell.StructureMember).ToList();
            foreach (string name in r.Names.Where(n => n.StartsWith("VALUE_")))
                foreach (int row in r.Indexes(name))
                {
                    GridCell cell = result.Cells.FirstOrDefault(c => c.Type == GridCell.Data && c.Row == row && c.Column == ParseInt(name.Substring(6)));
                    if (cell != null) Post(page, dp, headers.Where(h => (h.X == cell.X && h.Y < cell.Y) || (h.Y == cell.Y && h.X < cell.X)), new Dictionary<string, string>(),
                        r.Value(name, row), Number(cell.Text, page.DecimalSeparator), separator, messages);
                }
            foreach (int n in r.Indexes("NEW_VALUE"))
            {
                var line = new Dictionary<string, string>();
                int errors = messages.Count;
                foreach (string name in r.Names.Where(k => (k.StartsWith("#K_") || k.StartsWith("#T_")) && r.Value(k, n) != ""))
                {
                    string iobj = name.Substring(3), value = r.Value(name, n).Trim();
                    var values = Cube.InfoObject(iobj)?.Elements("VALUE") ?? Enumerable.Empty<XElement>();
                    XElement v = values.FirstOrDefault(x => (string)x.Attribute("KEY") == value)
                        ?? values.FirstOrDefault(x => string.Equals((string)x.Attribute("TEXT"), value, StringComparison.OrdinalIgnoreCase));
                    if (v == null) messages.Add(Error("Value " + value + " does not exist for " + Cube.InfoObjectText(iobj)));
                    else line[iobj] = (string)v.Attribute("KEY");
                }
                int x = (n - 1) % result.MaxX + 1;
                if (messages.Count == errors) Post(page, dp, headers.Where(h => h.X == x && h.Type != GridCell.RowKey), line, r.Value("NEW_VALUE", n), 0, separator, messages);
            }
        }

        /// <summary>Adds a fact of the value less the old one, on the key figure and characteristic values of the header cells and the line.</summary>
        private static void Post(AnalysisPage page, AnalysisDataProvider dp, IEnumerable<GridCell> headers, Dictionary<string, string> line, string text, double old, string separator, List<Row> messages)
        {
            KeyFigure kf = null;
            foreach (GridCell h in headers)
            {
                if (h.Result || h.NodeIobjnm != "") return;
                if (h.Type == GridCell.StructureMember) kf = dp.KeyFigures.FirstOrDefault(k => k.Eltuid == h.Value);
                else if (!line.ContainsKey(h.Iobjnm)) line[h.Iobjnm] = h.Value;
            }
            if (kf == null) return;
            double value;
            if (!double.TryParse(text.Replace(separator == "," ? "." : ",", "").Replace(separator, "."), NumberStyles.Float, CultureInfo.InvariantCulture, out value))
            {
                messages.Add(Error("Value " + text + " is not a number"));
                return;
            }
            var fact = new XElement("FACT");
            foreach (var f in dp.Cube.Fields)
            {
                string v;
                if (!line.TryGetValue(f.Key, out v))
                {
                    var single = new[] { dp.State.Filters, dp.Fixed, kf.Filter ?? new Dictionary<string, List<Selection>>() }.Concat(VariableFilters(page))
                        .Select(d => d.ContainsKey(f.Key) ? d[f.Key] : null).FirstOrDefault(l => l != null && l.Count == 1 && l[0].Sign == "I" && l[0].Opt == "EQ" && Cube.ValueExists(f.Key, l[0].Low));
                    v = single == null ? "" : single[0].Low;
                }
                fact.SetAttributeValue(f.Value, v);
            }
            fact.SetAttributeValue(kf.Field, (value - old).ToString(CultureInfo.InvariantCulture));
            lock (dp.Cube.Facts) dp.Cube.Facts.Add(fact);
        }

        private static double Number(string text, string separator)
        {
            double d;
            double.TryParse(separator == "," ? text.Replace(",", ".") : text, NumberStyles.Float, CultureInfo.InvariantCulture, out d);
            return d;
        }

        private static Row Error(string text)
        {
            return new Row { ["MSGTY"] = "E", ["MSGID"] = "RSR_VALUES", ["MSGNO"] = "001", ["TEXT"] = text };
        }

        // ---- RSR_NET_RESULTSET_GET ----

        /// <summary>
        /// The text elements of a data provider (RRX_TXT_SYMBOLS) as the Text item lists them: the query's own (type C: description,
        /// technical name, InfoProvider, author, last changed by and at from its object in the open dialogs, current user, last refreshed,
        /// key date), the filters in force (F, by characteristic) and the variables' values (V); one the data lack is left out.
        /// </summary>
        private static IEnumerable<Row> TextElements(Session session, AnalysisPage page, AnalysisDataProvider dp)
        {
            Row obj = OpenSaveFunctions.Objects("QU").Select(o => o.Value).FirstOrDefault(o => o.Text("TECHNAME") == dp.Query) ?? new Row();
            DateTime changed;
            bool dated = DateTime.TryParseExact(obj.Text("LAST_CHANGED"), "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal, out changed);
            Func<string, IEnumerable<Selection>, string> values = (iobj, sels) => string.Join(", ", sels.Select(s => (s.Sign == "E" ? "!" : "") + Cube.ValueText(iobj, s.Low)
                + (s.Opt == "BT" ? " - " + Cube.ValueText(iobj, s.High) : "")));
            var texts = new List<string[]>
            {
                new[] { "C", "REPTXTLG", "Query Description", dp.Text }, new[] { "C", "REPTNAME", "Query Technical Name", dp.Query },
                new[] { "C", "INFOCUBE", "InfoProvider", dp.Cube.Name }, new[] { "C", "AUTHOR", "Author", obj.Text("AUTHOR") },
                new[] { "C", "MODUSER", "Last Changed By", obj.Text("LAST_CHANGED_BY") }, new[] { "C", "MODTIME", "Changed At", dated ? changed.ToString("g") : "" },
                new[] { "C", "SYUSER", "Current User", session.User }, new[] { "C", "SYUZEIT", "Last Refreshed", DateTime.Now.ToString("g") },
                new[] { "C", "SRDATE", "Key Date", DateTime.Today.ToString("d") },
            };
            texts.AddRange(dp.Fixed.Concat(dp.State.Filters).Where(f => dp.Cube.Fields.ContainsKey(f.Key)).GroupBy(f => f.Key)
                .Select(g => new[] { "F", g.Key, Cube.InfoObjectText(g.Key), values(g.Key, g.SelectMany(f => f.Value)) }));
            texts.AddRange(VariableDefinitions(page).Where(v => page.Variables[(string)v.Attribute("VNAM")].Count > 0).Select(v => new[] { "V", (string)v.Attribute("VNAM"),
                (string)v.Attribute("TEXT"), values((string)v.Attribute("IOBJNM"), page.Variables[(string)v.Attribute("VNAM")]) }));
            return texts.Where(t => t[3] != "").Select(t => new Row { ["SYM_TYPE"] = t[0], ["SYM_NAME"] = t[1], ["SYM_CAPTION"] = t[2], ["SYM_VALUE"] = t[3] });
        }

        private static void ResultSetGet(Session session, RfcCall call)
        {
            AnalysisPage page = Page(session, call.Text("I_APPLICATION"));
            AnalysisDataProvider dp;
            if (!page.DataProviders.TryGetValue(call.Text("I_DATAPROVIDERNM"), out dp))
                throw new AbapError("X_MESSAGE", "Data provider " + call.Text("I_DATAPROVIDERNM") + " does not exist");
            ResultSet result = dp.Cube == null ? null : Result(page, dp);
            List<Row> grid = call.Table("E_T_GRID");
            grid.Clear();
            foreach (GridCell c in result == null ? new List<GridCell>() : result.Cells)
                grid.Add(new Row
                {
                    ["X"] = c.X, ["Y"] = c.Y, ["DATA"] = c.Text, ["CONTENT"] = c.Type.ToString(CultureInfo.InvariantCulture), ["TLEVEL"] = c.TLevel,
                    ["CHAVL_EXT"] = c.Value, ["IOBJNM"] = c.Iobjnm, ["ELTUID1"] = c.Eltuid1, ["ELTUID2"] = c.Type == GridCell.Data ? "0000000000000000000000000" : "",
                    ["ROW"] = c.Row, ["COLUMN"] = c.Column, ["NODE_IOBJNM"] = c.NodeIobjnm, ["INPUT"] = "",
                });
            List<Row> ranges = call.Table("E_T_RANGES"), texts = call.Table("E_T_TXT_ELEMENTS");
            ranges.Clear();
            // an exception's alert level: the cell's format NN01 .. NN09
            foreach (GridCell c in result == null ? new List<GridCell>() : result.Cells.Where(c => c.AlertLevel != ""))
                ranges.Add(new Row { ["X1"] = c.X, ["Y1"] = c.Y, ["X2"] = c.X, ["Y2"] = c.Y, ["CONTENT"] = "NN" + c.AlertLevel.PadLeft(2, '0') });
            call.Table("E_T_SYMBOLS").Clear();
            call.Table("E_T_TEXT").Clear();
            texts.Clear();
            if (dp.Cube != null) texts.AddRange(TextElements(session, page, dp));
            call.Set("E_MAX_X", result == null ? 0 : result.MaxX);
            call.Set("E_MAX_Y", result == null ? 0 : result.MaxY);
            call.Set("E_EDITABLE", 0);
            call.Set("E_SUBRC", 0);
        }
    }
}
