// Stand-in for the remote data-warehouse server (not the real server): the query designer's services RSZ_X_*
// (components, InfoProviders, checks, texts, messages), answered from data/querydesigner.xml, the cubes of
// data/facts.xml, data/masterdata.xml and the components saved in the Store.
// Saved elements: Store kind QD_ELEMENT, key = element uid, value = the element's rows by table (ELTDIR, ELTXREF ...).
// A saved query is also put under Store kind QUERY, keyed by its GENUNIID (the key the designer files it under in the
// open dialog, see OpenSaveFunctions), so the open dialog lists it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    /// <summary>
    /// Registers the RSZ_X_* handlers when the module loads. Components are kept in Store kind
    /// QD_ELEMENT, one dictionary of tables per element uid. The first Element or Components call
    /// seeds them once, under msLock, from the cubes' queries. Closure collects an element plus
    /// every stored element whose uid appears as a field value in its rows, and component get,
    /// delete and where-used all rely on it. Most handlers first call Begin to start a fresh
    /// per-session message list, which Subrc needs. Message fills a querydesigner.xml text with its
    /// &amp;1 to &amp;4 values and appends it to that list. Subrc turns the list into E_SUBRC 8, 4
    /// or 0, and RSZ_X_MESSAGES_GET returns the list later. ComponentSetNew replaces uids starting
    /// with "!" by new ones, runs the checks, stamps the COMPDIR rows and stores each element. It
    /// also files each saved query under Store kind QUERY, keyed by its GENUNIID. Locks are QD_LOCK
    /// rows holding a session handle and a user, and a lock no longer counts once its session is
    /// closed.
    /// </summary>
    public static class QueryDesignerFunctions
    {
        private const string cElements = "QD_ELEMENT";
        private const string cLocks = "QD_LOCK";
        private const string cMessages = "QD_MESSAGES";
        private static readonly object msLock = new object();

        /// <summary>The component tables (C_T_...) and the field that names the element a row belongs to.</summary>
        private static readonly Dictionary<string, string> msOwner = new Dictionary<string, string>
        {
            ["ELTDIR"] = "ELTUID", ["ELTPROP"] = "ELTUID", ["ELTPRIO"] = "ELTUID", ["ELTPRIO_2"] = "ELTUID",
            ["ELTATTR"] = "ELTUID", ["ELTXREF"] = "SELTUID", ["SELECT"] = "ELTUID", ["RANGE"] = "ELTUID",
            ["CALC"] = "ELTUID", ["CELL"] = "ELTUID", ["VAR"] = "VARUNIID", ["COMPDIR"] = "COMPUID", ["COMPIC"] = "COMPUID",
        };

        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Functions.Register("RSZ_X_QUERY_DESIGNER_INIT", QueryDesignerInit);
            Functions.Register("RSZ_X_INFO_OBJECTS_GET", InfoObjectsGet);
            Functions.Register("RSZ_X_INFOCUBES_GET", InfoCubesGet);
            Functions.Register("RSZ_X_COMPONENT_GET", ComponentGet);
            Functions.Register("RSZ_X_COMPONENT_SET_NEW", ComponentSetNew);
            Functions.Register("RSZ_X_COMPONENT_EXIST", ComponentExist);
            Functions.Register("RSZ_X_COMPONENT_NAME_CHECK", ComponentNameCheck);
            Functions.Register("RSZ_X_COMPONENT_DELETE", ComponentDelete);
            Functions.Register("RSZ_X_COMPONENT_ENQUEUE", ComponentEnqueue);
            Functions.Register("RSZ_X_COMPONENT_DEQUEUE", ComponentDequeue);
            Functions.Register("RSZ_X_COMPONENT_TIMESTAMP_CHK", ComponentTimestampCheck);
            Functions.Register("RSZ_X_COMPONENT_AUTHTY_CHECK", ComponentAuthorityCheck);
            Functions.Register("RSZ_X_NEW_UID_GET", NewUidGet);
            Functions.Register("RSZ_X_QUERY_CHECK", QueryCheck);
            Functions.Register("RSZ_X_WHERE_USED_LIST_GET", WhereUsedListGet);
            Functions.Register("RSZ_X_MESSAGES_GET", MessagesGet);
            Functions.Register("RSZ_X_MESSAGE_HELP_GET", MessageHelpGet);
            Functions.Register("RSZ_X_VALUES_GET", ValuesGet);
            Functions.Register("RSZ_X_ATTRIBUTES_GET", AttributesGet);
            Functions.Register("RSZ_X_MEMBER_TEXT_GET", MemberTextGet);
            Functions.Register("RSZ_X_MULTI_MEMBER_TEXT_GET", MultiMemberTextGet);
            Functions.Register("RSZ_X_HIERNODE_PROP_GET", HierNodePropGet);
        }

        // ---- data ----

        private static XElement msDoc;
        private static XElement Doc { get { return msDoc ?? (msDoc = Data.Document("querydesigner") ?? new XElement("QUERYDESIGNER")); } }

        private static string A(XElement e, string name) { return e == null ? "" : (string)e.Attribute(name) ?? ""; }

        private static XElement CubeData(string cube) { return Doc.Elements("CUBE").FirstOrDefault(c => A(c, "INFOCUBE") == cube); }

        private static string Now() { return DateTime.UtcNow.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture); }

        private static string NewUid() { return Guid.NewGuid().ToString("N").Substring(0, 25).ToUpperInvariant(); }

        // ---- messages of the last call (RSZ_X_MESSAGES_GET) ----

        private static List<Row> Begin(Session session)
        {
            var list = new List<Row>();
            session.Values[cMessages] = list;
            return list;
        }

        private static void Message(Session session, string no, params string[] v)
        {
            XElement m = Doc.Elements("MESSAGE").FirstOrDefault(e => A(e, "NO") == no);
            string text = A(m, "TEXT");
            var row = new Row { ["MSGTY"] = A(m, "TYPE"), ["ARBGB"] = "R9", ["TXTNR"] = no };
            for (int i = 0; i < 4; i++)
            {
                string value = i < v.Length ? v[i] ?? "" : "";
                row["MSGV" + (i + 1)] = value;
                text = text.Replace("&" + (i + 1), value);
            }
            row["TEXT"] = text;
            var list = session.Values.ContainsKey(cMessages) ? (List<Row>)session.Values[cMessages] : Begin(session);
            row["ZEILE"] = (list.Count + 1).ToString("D4");
            list.Add(row);
        }

        private static bool HasErrors(Session session)
        {
            var list = session.Values.ContainsKey(cMessages) ? (List<Row>)session.Values[cMessages] : new List<Row>();
            return list.Any(m => m.Text("MSGTY") == "E" || m.Text("MSGTY") == "A");
        }

        /// <summary>E_SUBRC from the messages of this call: 8 with errors, 4 with others, else 0.</summary>
        private static int Subrc(Session session, RfcCall call)
        {
            var list = (List<Row>)session.Values[cMessages];
            int subrc = HasErrors(session) ? 8 : list.Count > 0 ? 4 : 0;
            call.Set("E_SUBRC", subrc);
            return subrc;
        }

        /// <summary>RSZ_X_MESSAGES_GET: the messages of the last query designer call.</summary>
        public static void MessagesGet(Session session, RfcCall call)
        {
            var list = session.Values.ContainsKey(cMessages) ? (List<Row>)session.Values[cMessages] : new List<Row>();
            call.Table("E_T_MESG").AddRange(list);
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_MESSAGE_HELP_GET: the long text of a message as HTML lines.</summary>
        public static void MessageHelpGet(Session session, RfcCall call)
        {
            XElement m = Doc.Elements("MESSAGE").FirstOrDefault(e => call.Text("I_MSG_CLASS") == "R9" && int.TryParse(call.Text("I_MSG_NUMBER"), out int n) && A(e, "NO") == n.ToString("D3"));
            if (m == null) { call.Set("E_SUBRC", 4); return; }
            string text = A(m, "TEXT"), docu = A(m, "DOCU");
            for (int i = 1; i <= 4; i++)
            {
                text = text.Replace("&" + i, call.Text("I_MSG_VAR_" + i));
                docu = docu.Replace("&" + i, call.Text("I_MSG_VAR_" + i));
            }
            List<Row> html = call.Table("E_T_HTML");
            foreach (string line in new[] { "<html><body>", "<h3>" + System.Security.SecurityElement.Escape(text) + "</h3>",
                                            "<p>" + System.Security.SecurityElement.Escape(docu) + "</p>", "</body></html>" })
                html.Add(new Row { ["TDLINE"] = line });
            call.Set("E_SUBRC", 0);
        }

        // ---- operators, InfoProviders, InfoObjects ----

        /// <summary>RSZ_X_QUERY_DESIGNER_INIT: the formula operators, each group row (empty OPERATOR) before its operators.</summary>
        public static void QueryDesignerInit(Session session, RfcCall call)
        {
            List<Row> ops = call.Table("E_T_OPERATOR");
            foreach (XElement g in Doc.Elements("OPGROUP"))
            {
                ops.Add(new Row { ["OPERATOR"] = "", ["OPGROUP"] = A(g, "ID"), ["TXTLG"] = A(g, "TEXT") });
                foreach (XElement o in g.Elements("OPERATOR"))
                    ops.Add(new Row
                    {
                        ["OPERATOR"] = A(o, "ID"), ["OPGROUP"] = A(g, "ID"), ["ARGCOUNT"] = A(o, "ARGCOUNT"), ["PRIORITY"] = A(o, "PRIORITY"),
                        ["ASSOCIATIV"] = A(o, "ASSOCIATIV"), ["FUNCTION_FLAG"] = A(o, "FUNCTION_FLAG"), ["FORCE_BRACKETS"] = A(o, "FORCE_BRACKETS"),
                        ["HIDDEN"] = A(o, "HIDDEN"), ["TXTLG"] = A(o, "TEXT"),
                    });
            }
            call.Set("E_SUBRC", 0);
        }

        private static IEnumerable<string> OperatorNames { get { return Doc.Elements("OPGROUP").Elements("OPERATOR").Select(o => A(o, "ID")); } }

        private static XElement MasterInfoObject(string iobj) { return Cube.InfoObject(iobj); }

        private static bool HasVariables(string iobj)
        {
            return Cube.MasterData.Elements("VARIABLE").Any(v => A(v, "IOBJNM") == iobj);
        }

        /// <summary>The InfoObjects of a cube: its characteristics (with their dimension) and key figures.</summary>
        private static List<Row> InfoObjects(Cube cube)
        {
            XElement data = CubeData(cube.Name);
            var rows = new List<Row>();
            foreach (string iobj in cube.Fields.Keys)
            {
                XElement dim = data == null ? null : data.Elements("DIMENSION").FirstOrDefault(d => A(d, "IOBJNM") == iobj);
                XElement io = MasterInfoObject(iobj);
                rows.Add(new Row
                {
                    ["INFOCUBE"] = cube.Name, ["DIMENSION"] = dim == null ? cube.Name + "1" : A(dim, "ID"), ["IOBJNM"] = iobj,
                    ["IOBJTP"] = A(dim, "IOBJTP") == "" ? "CHA" : A(dim, "IOBJTP"), ["CHABASNM"] = iobj, ["TXTLG"] = Cube.InfoObjectText(iobj),
                    ["TXTSH"] = Cube.InfoObjectText(iobj), ["CHANAV"] = "X", ["CHASEL"] = "X", ["IS_CHABAS"] = "X", ["TXTLGFL"] = "X",
                    ["ATTRIBFL"] = io != null && io.Elements("ATTRIBUTE").Any() ? "X" : "", ["HIETABFL"] = Cube.Hierarchy(iobj) != null ? "X" : "",
                    ["VAREXIST"] = HasVariables(iobj) ? "X" : "", ["INTTP"] = "C",
                });
            }
            foreach (KeyFigure kf in cube.KeyFigures)
            {
                XElement k = data == null ? null : data.Elements("KEYFIGURE").FirstOrDefault(e => A(e, "FIELD") == kf.Field);
                rows.Add(new Row
                {
                    ["INFOCUBE"] = cube.Name, ["DIMENSION"] = "", ["IOBJNM"] = k == null ? kf.Field : A(k, "IOBJNM"), ["IOBJTP"] = "KYF",
                    ["DECIMALS"] = kf.Decimals, ["TXTLG"] = kf.Text, ["TXTSH"] = kf.Text, ["KYFTP"] = A(k, "KYFTP") == "" ? "NUM" : A(k, "KYFTP"),
                    ["AGGRGEN"] = "SUM", ["AGGREXC"] = "SUM", ["INTTP"] = "P", ["KYFDECIM"] = kf.Decimals.ToString(CultureInfo.InvariantCulture),
                });
            }
            // the key figure structure's characteristic, on which a key figure's selection stands
            rows.Add(new Row { ["INFOCUBE"] = cube.Name, ["DIMENSION"] = "", ["IOBJNM"] = Cube.Structure, ["IOBJTP"] = "MTA", ["CHABASNM"] = Cube.Structure, ["TXTLG"] = "Key Figures", ["TXTSH"] = "Key Figures", ["INTTP"] = "C" });
            return rows;
        }

        /// <summary>RSZ_X_INFO_OBJECTS_GET: the InfoObjects, dimensions and stored templates of an InfoProvider.</summary>
        public static void InfoObjectsGet(Session session, RfcCall call)
        {
            Begin(session);
            Cube cube = Cube.Find(call.Text("I_INFOCUBE"));
            if (cube == null) { Message(session, "101", call.Text("I_INFOCUBE")); Subrc(session, call); return; }
            call.Set("E_TXTLG", cube.Text);
            call.Set("E_TXTSH", cube.Name);
            call.Table("E_T_COB_PRO").AddRange(InfoObjects(cube));
            XElement data = CubeData(cube.Name);
            if (data != null)
                call.Table("E_T_DIMET").AddRange(data.Elements("DIMENSION").Select(d => new Row { ["INFOCUBE"] = cube.Name, ["DIMENSION"] = A(d, "ID"), ["TXTLG"] = A(d, "TEXT") }));
            call.Table("E_T_IOBJ_CMP");
            call.Table("E_T_IOBJ_HIE");
            List<string> types = Components().Where(c => Info(c).Text("INFOCUBE") == cube.Name).Select(c => Info(c).Text("DEFTP")).ToList();
            call.Set("E_CALCULATED_EXIST", types.Contains("CKF") ? "X" : "");
            call.Set("E_RESTRICTED_EXIST", types.Contains("SEL") ? "X" : "");
            call.Set("E_TEMPLATES_EXIST", types.Contains("STR") ? "X" : "");
            call.Set("E_S_INFOPROV_CAPABILITIES", new Row { ["INPUT_ALLOWED"] = "", ["FILTER_EXIST"] = types.Contains("SOB") ? "X" : "", ["SHEET_EXIST"] = types.Contains("SHT") ? "X" : "" });
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_INFOCUBES_GET: the InfoAreas and InfoProviders (data/opensave.xml) as a tree, below I_INFOAREA if given.</summary>
        public static void InfoCubesGet(Session session, RfcCall call)
        {
            XElement os = Data.Document("opensave") ?? new XElement("opensave");
            string root = call.Text("I_INFOAREA");
            List<Row> tree = call.Table("E_T_INFOCUBE_F4");
            var areas = new List<string> { root };
            for (int i = 0; i < areas.Count; i++)
            {
                foreach (XElement a in os.Elements("infoarea").Where(a => A(a, "PARENT") == areas[i]))
                {
                    areas.Add(A(a, "ID"));
                    tree.Add(new Row { ["RBKEY"] = A(a, "ID"), ["RELKEY"] = areas[i], ["NODETYPE"] = "AREA", ["TECHNAME"] = A(a, "ID"), ["TEXT"] = A(a, "TEXT"), ["ISFOLDER"] = "X", ["EXPANDER"] = "X" });
                }
                foreach (XElement p in os.Elements("infoprovider").Where(p => A(p, "AREA") == areas[i]))
                    tree.Add(new Row
                    {
                        ["RBKEY"] = A(p, "ID"), ["RELKEY"] = areas[i], ["NODETYPE"] = "CUBE", ["TECHNAME"] = A(p, "ID"), ["TEXT"] = A(p, "TEXT"),
                        ["INFOPROVIDER"] = A(p, "ID"), ["INFOPROVIDER_TEXT"] = A(p, "TEXT"), ["DISABLED"] = Cube.Find(A(p, "ID")) == null ? "X" : "",
                    });
            }
            call.Table("E_T_TREESTRUCTURE").AddRange(new[] { new Row { ["TABLENAME"] = "E_T_INFOCUBE_F4", ["ITEMKEY"] = "TEXT", ["ITEMTEXT"] = "InfoProvider", ["COLINDEX"] = 1 },
                new Row { ["TABLENAME"] = "E_T_INFOCUBE_F4", ["ITEMKEY"] = "TECHNAME", ["ITEMTEXT"] = "Technical Name", ["COLINDEX"] = 2 } });
            call.Table("E_T_PARAMS");
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_ATTRIBUTES_GET: the display attributes of a characteristic (masterdata.xml).</summary>
        public static void AttributesGet(Session session, RfcCall call)
        {
            Begin(session);
            string iobj = call.Text("I_CHABASNM");
            XElement io = MasterInfoObject(iobj);
            if (io == null) { Message(session, "105", iobj, call.Text("I_INFOCUBE")); Subrc(session, call); return; }
            int pos = 0;
            call.Table("E_T_ATTRIBUTES").AddRange(io.Elements("ATTRIBUTE").Select(a => new Row
            {
                ["CHABASNM"] = iobj, ["ATTRINM"] = A(a, "IOBJNM"), ["POSIT"] = ++pos, ["ATTRITP"] = "DIS", ["TXTLG"] = A(a, "TEXT"), ["IOBJTP"] = "CHA",
                ["DATATP"] = A(MasterInfoObject(A(a, "IOBJNM")), "DATATP"), ["TXTLGFL"] = "X",
            }));
            call.Set("E_SUBRC", 0);
        }

        // ---- values and texts ----

        private static IEnumerable<XElement> Values(string iobj)
        {
            XElement io = MasterInfoObject(iobj);
            return io == null ? Enumerable.Empty<XElement>() : io.Elements("VALUE");
        }

        private static bool Fits(string value, Row sel)
        {
            string low = sel.Text("LOW"), high = sel.Text("HIGH");
            int c = string.CompareOrdinal(value, low);
            bool hit;
            switch (sel.Text("OPTION"))
            {
                case "BT": hit = c >= 0 && string.CompareOrdinal(value, high) <= 0; break;
                case "CP": hit = Regex.IsMatch(value, "^" + Regex.Escape(low).Replace("\\*", ".*").Replace("\\+", ".") + "$", RegexOptions.IgnoreCase); break;
                case "NE": hit = c != 0; break;
                case "GT": hit = c > 0; break;
                case "GE": hit = c >= 0; break;
                case "LT": hit = c < 0; break;
                case "LE": hit = c <= 0; break;
                default: hit = c == 0; break;
            }
            return sel.Text("SIGN") == "E" ? !hit : hit;
        }

        /// <summary>RSZ_X_VALUES_GET: the values of a characteristic with texts, restricted by I_T_SELOPT (and to the cube's facts), at most 1ROWCOUNT of them, with the asked-for attributes.</summary>
        public static void ValuesGet(Session session, RfcCall call)
        {
            Row p = call.Table("I_T_PARAMS").FirstOrDefault() ?? new Row();
            string iobj = p.Text("CHANM");
            var sels = call.Table("I_T_SELOPT").Where(s => s.Text("IOBJNM") == "" || s.Text("IOBJNM") == iobj).ToList();
            Cube cube = Cube.Find(p.Text("INFOCUBE"));
            bool onlyFacts = (p.Text("ONLY_FACTS") == "X" || p.Text("ONLY_INFOCUBE") == "X") && cube != null && cube.Fields.ContainsKey(iobj);
            var attrs = call.Table("I_T_ATTRINM").Select(a => a.Text("ATTRINM")).ToList();
            if (p.Text("READ_ALL_ATR") == "X") attrs = MasterInfoObject(iobj)?.Elements("ATTRIBUTE").Select(a => A(a, "IOBJNM")).ToList() ?? attrs;
            Row rowCount = call.Table("I_T_SELOPT").FirstOrDefault(s => s.Text("IOBJNM") == "1ROWCOUNT");
            int limit = rowCount != null && int.TryParse(rowCount.Text("LOW"), out int l) ? l : int.MaxValue, omitted = 0;
            List<Row> values = call.Table("E_T_VALUES"), atrValues = call.Table("E_T_ATRVALUES");
            foreach (XElement v in Values(iobj))
            {
                string key = A(v, "KEY");
                if (sels.Count > 0 && !(sels.Where(s => s.Text("SIGN") != "E").DefaultIfEmpty().Any(s => s == null || Fits(key, s)) && sels.Where(s => s.Text("SIGN") == "E").All(s => Fits(key, s)))) continue;
                if (onlyFacts && !cube.Facts.Any(f => cube.Value(f, iobj) == key)) continue;
                if (values.Count >= limit) { omitted++; continue; }
                values.Add(new Row { ["CHAVL"] = key, ["CHAVL_EXT"] = key, ["CHAVL_NC"] = key, ["CHAVL_EXT_NC"] = key, ["TEXT"] = A(v, "TEXT") });
                foreach (string a in attrs)
                    atrValues.Add(new Row { ["CHAVL"] = key, ["IOBJNM"] = a, ["VALUE"] = A(v, "ATTR_" + a) });
            }
            call.Table("E_T_PARAMS").Add(new Row { ["LINES_OMITTED"] = omitted });
            call.Set("E_SUBRC", 0);
        }

        /// <summary>The text of a value or a hierarchy node, or null when neither exists.</summary>
        private static string MemberText(string iobj, string key)
        {
            XElement v = Values(iobj).FirstOrDefault(x => A(x, "KEY") == key)
                ?? Cube.MasterData.Elements("HIERARCHY").Where(h => A(h, "IOBJNM") == iobj || iobj == "0HIER_NODE").Elements("NODE").FirstOrDefault(n => A(n, "KEY") == key);
            return v == null ? null : A(v, "TEXT");
        }

        /// <summary>RSZ_X_MEMBER_TEXT_GET: key and text of one value (also as the C_T_DEP row); with I_CHECK_EXISTANCE an unknown value is an error.</summary>
        public static void MemberTextGet(Session session, RfcCall call)
        {
            Begin(session);
            string iobj = call.Text("I_IOBJNM"), key = call.Text("I_MEMBER_EXT").Trim();
            if (MasterInfoObject(iobj) != null && MasterInfoObject(iobj).Attribute("DATATP")?.Value != "CHAR") key = key.ToUpperInvariant();
            string text = MemberText(iobj, key);
            call.Set("E_MEMBER_EXT", key);
            call.Set("E_MEMBER_INT", key);
            call.Set("E_TXTLG", text ?? "");
            call.Set("E_TXTSH", text ?? "");
            call.Table("C_T_DEP").Clear();
            if (text != null) call.Table("C_T_DEP").Add(new Row { ["CHANM"] = iobj, ["CHAVL_INT"] = key, ["CHAVL_EXT"] = key, ["TXTSH"] = text, ["TXTMD"] = text, ["TXTLG"] = text });
            call.Table("E_T_PARAMS");
            if (text == null && call.Text("I_CHECK_EXISTANCE") == "X") { Message(session, "108", key, iobj); call.Set("E_SUBRC", 8); return; }
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_MULTI_MEMBER_TEXT_GET: fills the keys and texts of C_T_MEMBERS; dates are checked and converted.</summary>
        public static void MultiMemberTextGet(Session session, RfcCall call)
        {
            Begin(session);
            foreach (Row m in call.Table("C_T_MEMBERS"))
            {
                string key = m.Text("MEMBER_EXT") != "" ? m.Text("MEMBER_EXT") : m.Text("MEMBER_INT");
                if (A(MasterInfoObject(m.Text("IOBJNM")), "DATATP") == "DATS")
                {
                    // A date: typed in the user's date format (users.xml MASK_DATE) or internally (yyyyMMdd).
                    string mask = (Data.FindUser(session.User) ?? new Row()).Text("MASK_DATE").Replace("DD", "dd").Replace("YYYY", "yyyy");
                    DateTime date;
                    if (!DateTime.TryParseExact(key.Trim(), new[] { mask, "yyyyMMdd" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
                    { Message(session, "108", key, m.Text("IOBJNM")); continue; }
                    m["MEMBER_INT"] = date.ToString("yyyyMMdd", CultureInfo.InvariantCulture);
                    m["MEMBER_EXT"] = mask == "" ? m.Text("MEMBER_INT") : date.ToString(mask, CultureInfo.InvariantCulture);
                    m["MEMBER_TXTLG"] = m["MEMBER_EXT"];
                    continue;
                }
                string text = MemberText(m.Text("IOBJNM"), key);
                m["MEMBER_EXT"] = key;
                m["MEMBER_INT"] = key;
                m["MEMBER_TXTLG"] = text ?? "";
                if (text == null && m.Text("CHECK_EXISTANCE") == "X") Message(session, "108", key, m.Text("IOBJNM"));
            }
            call.Table("C_T_DEP");
            call.Table("E_T_PARAMS");
            Subrc(session, call);
        }

        /// <summary>RSZ_X_HIERNODE_PROP_GET: the text of each asked-for hierarchy and of its node.</summary>
        public static void HierNodePropGet(Session session, RfcCall call)
        {
            Begin(session);
            List<Row> result = call.Table("E_T_PARAMS");
            foreach (Row p in call.Table("I_T_PARAMS"))
            {
                XElement h = Cube.MasterData.Elements("HIERARCHY").FirstOrDefault(x => A(x, "IOBJNM") == p.Text("IOBJNM") && (A(x, "HIENM") == p.Text("HIENM") || A(x, "HIEID") == p.Text("HIENM")));
                if (h == null) { Message(session, "111", p.Text("HIENM"), p.Text("IOBJNM")); result.Add(new Row()); continue; }
                string node = p.Text("IOBJVL") != "" ? p.Text("IOBJVL") : p.Text("IOBJVL_EXT");
                XElement n = h.Elements("NODE").FirstOrDefault(x => A(x, "KEY") == node);
                result.Add(new Row { ["HIER_TXTLG"] = A(h, "TEXT"), ["STARTLEVEL"] = 1, ["NODEPOSITION"] = "", ["HIERNODE_TXTLG"] = n == null ? node : A(n, "TEXT") });
            }
            Subrc(session, call);
        }

        // ---- the component store ----

        private static Dictionary<string, List<Row>> Element(string uid)
        {
            SeedQueries();
            return string.IsNullOrEmpty(uid) ? null : Store.Get(cElements, uid) as Dictionary<string, List<Row>>;
        }

        private static bool msSeeded;

        /// <summary>
        /// Puts the queries of facts.xml into the store once, as the designer writes them: the query (uid = its key
        /// in opensave.xml), a selection per characteristic on ROWS, COLUMNS and FREE (areas ROW, COL, AGG) and a
        /// key figure structure in the columns whose members select each key figure of the cube.
        /// </summary>
        private static void SeedQueries()
        {
            lock (msLock)
            {
                if (msSeeded) return;
                msSeeded = true;
                XElement os = Data.Document("opensave") ?? new XElement("opensave");
                foreach (Cube cube in Cube.All)
                    foreach (XElement q in cube.Queries)
                    {
                        string name = A(q, "COMPID");
                        string uid = A(os.Elements("object").FirstOrDefault(o => A(o, "TYPE") == "QU" && A(o, "TECHNAME") == name), "KEY");
                        if (uid == "") uid = NewUid();
                        var e = new Dictionary<string, Dictionary<string, List<Row>>>();
                        Action<string, string, Row> add = (elt, table, row) =>
                        {
                            if (!e.ContainsKey(elt)) e[elt] = new Dictionary<string, List<Row>>();
                            if (!e[elt].ContainsKey(table)) e[elt][table] = new List<Row>();
                            e[elt][table].Add(row);
                        };
                        add(uid, "ELTDIR", new Row { ["ELTUID"] = uid, ["DEFTP"] = "REP", ["REUSABLE"] = "X", ["TXTLG"] = A(q, "TEXT") });
                        add(uid, "COMPDIR", new Row { ["COMPUID"] = uid, ["COMPID"] = name, ["OWNER"] = "ADMIN", ["TIMESTMP"] = "20260101000000", ["TSTPNM"] = "ADMIN" });
                        add(uid, "COMPIC", new Row { ["COMPUID"] = uid, ["GENUNIID"] = uid, ["INFOCUBE"] = cube.Name, ["IS_MASTER"] = "X" });
                        int n = 0, posn = 0;
                        string pre = uid.Substring(0, 17) + uid.Substring(21); // the queries' keys differ in their last places only
                        foreach (var area in new[] { Tuple.Create("ROWS", "ROW"), Tuple.Create("COLUMNS", "COL"), Tuple.Create("FREE", "AGG") })
                            foreach (string iobj in NavState.Split(A(q, area.Item1)))
                            {
                                string sel = pre + (++n).ToString("D4");
                                add(sel, "ELTDIR", new Row { ["ELTUID"] = sel, ["DEFTP"] = "SEL", ["TXTLG"] = Cube.InfoObjectText(iobj), ["DEFAULTTEXT"] = "X" });
                                add(sel, "SELECT", new Row { ["ELTUID"] = sel, ["IOBJNM"] = iobj, ["SORT"] = "1" });
                                add(uid, "ELTXREF", new Row { ["SELTUID"] = uid, ["TELTUID"] = sel, ["LAYTP"] = area.Item2, ["POSN"] = ++posn, ["FLAT_POSN"] = 0 });
                            }
                        string str = pre + (++n).ToString("D4");
                        add(str, "ELTDIR", new Row { ["ELTUID"] = str, ["DEFTP"] = "STR", ["TXTLG"] = "Key Figures" });
                        add(uid, "ELTXREF", new Row { ["SELTUID"] = uid, ["TELTUID"] = str, ["LAYTP"] = "COL", ["POSN"] = ++posn, ["FLAT_POSN"] = 0 });
                        XElement data = CubeData(cube.Name);
                        int m = 0;
                        foreach (KeyFigure kf in cube.KeyFigures)
                        {
                            string kfName = A(data?.Elements("KEYFIGURE").FirstOrDefault(k => A(k, "FIELD") == kf.Field), "IOBJNM");
                            string mem = pre + (++n).ToString("D4");
                            add(mem, "ELTDIR", new Row { ["ELTUID"] = mem, ["DEFTP"] = "SEL", ["TXTLG"] = kf.Text });
                            add(mem, "SELECT", new Row { ["ELTUID"] = mem, ["IOBJNM"] = Cube.Structure, ["SORT"] = "1" });
                            add(mem, "RANGE", new Row { ["ELTUID"] = mem, ["IOBJNM"] = Cube.Structure, ["ENUM"] = 1, ["SELTP"] = "1", ["SIGN"] = "I", ["OPT"] = "EQ", ["LOW"] = kfName == "" ? kf.Field : kfName, ["LOWFLAG"] = "1" });
                            add(str, "ELTXREF", new Row { ["SELTUID"] = str, ["TELTUID"] = mem, ["LAYTP"] = "NIL", ["POSN"] = ++m, ["FLAT_POSN"] = 0 });
                        }
                        foreach (var x in e) Store.Put(cElements, x.Key, x.Value);
                    }
            }
        }

        private static List<Row> Rows(Dictionary<string, List<Row>> element, string table)
        {
            List<Row> rows;
            return element != null && element.TryGetValue(table, out rows) ? rows : new List<Row>();
        }

        /// <summary>The uids of the stored components (elements with a COMPDIR row).</summary>
        private static List<string> Components()
        {
            SeedQueries();
            return Store.Keys(cElements).Where(k => Rows(Element(k), "COMPDIR").Count > 0).ToList();
        }

        /// <summary>A component's name, type, text, InfoProvider and time stamp.</summary>
        private static Row Info(string uid)
        {
            var e = Element(uid);
            Row dir = Rows(e, "COMPDIR").FirstOrDefault() ?? new Row(), elt = Rows(e, "ELTDIR").FirstOrDefault() ?? new Row(), ic = Rows(e, "COMPIC").FirstOrDefault() ?? new Row();
            Row var = Rows(e, "VAR").FirstOrDefault() ?? new Row();
            return new Row
            {
                ["COMPUID"] = uid, ["COMPID"] = dir.Text("COMPID") != "" ? dir.Text("COMPID") : var.Text("VNAM"), ["DEFTP"] = elt.Text("DEFTP"), ["TXTLG"] = elt.Text("TXTLG"),
                ["INFOCUBE"] = ic.Text("INFOCUBE") != "" ? ic.Text("INFOCUBE") : var.Text("INFOCUBE"), ["GENUNIID"] = ic.Text("GENUNIID"), ["TIMESTMP"] = dir.Text("TIMESTMP"),
            };
        }

        private static string FindByName(string compId)
        {
            return Components().FirstOrDefault(c => string.Equals(Info(c).Text("COMPID"), compId.Trim(), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>The uid of the component named by I_COMPUID, I_COMPID or I_GENUNIID, or null.</summary>
        private static string Find(RfcCall call)
        {
            string uid = call.Text("I_COMPUID");
            if (uid != "" && Element(uid) != null) return uid;
            if (call.Text("I_COMPID").Trim() != "") return FindByName(call.Text("I_COMPID"));
            string gen = call.Text("I_GENUNIID");
            return gen == "" ? null : Components().FirstOrDefault(c => Info(c).Text("GENUNIID") == gen);
        }

        /// <summary>The element and every stored element it uses, directly or through others (any field but COMPUID and PARENT naming a stored element).</summary>
        private static List<string> Closure(string uid)
        {
            var found = new List<string> { uid };
            for (int i = 0; i < found.Count; i++)
                foreach (List<Row> rows in (Element(found[i]) ?? new Dictionary<string, List<Row>>()).Values)
                    foreach (Row r in rows)
                        foreach (var kv in r.Where(f => f.Key != "COMPUID" && f.Key != "PARENT"))
                        {
                            string s = kv.Value as string;
                            if (!string.IsNullOrEmpty(s) && !found.Contains(s) && Element(s) != null) found.Add(s);
                        }
            return found;
        }

        private static void PutTables(RfcCall call, IEnumerable<string> uids)
        {
            foreach (string table in msOwner.Keys) call.Table("C_T_" + table).Clear();
            foreach (string uid in uids.Distinct())
                foreach (var t in Element(uid) ?? new Dictionary<string, List<Row>>())
                    call.Table("C_T_" + t.Key).AddRange(t.Value.Select(r => { var c = new Row(); foreach (var kv in r) c[kv.Key] = kv.Value; return c; }));
            call.Table("C_T_ELTTXT_UI").AddRange(call.Table("C_T_ELTDIR").Where(r => r.Text("TXTLG") != "")
                .Select(r => new Row { ["ELTUID"] = r.Text("ELTUID"), ["LINE_NUMBER"] = 1, ["TXTLG"] = r.Text("TXTLG") }));
        }

        /// <summary>The variables of masterdata.xml for an InfoObject as VAR, ELTDIR and COMPDIR rows (uid = VARUNIID).</summary>
        private static void PutMasterVariables(RfcCall call, string iobj, Func<string, bool> typeOk)
        {
            foreach (XElement v in Cube.MasterData.Elements("VARIABLE").Where(v => A(v, "IOBJNM") == iobj))
            {
                if (Element(A(v, "VARUNIID")) != null) continue;
                string kind = A(v, "KIND"), type = kind == "HNODE" ? "2" : kind == "HIER" ? "5" : "1";
                if (!typeOk(type)) continue;
                call.Table("C_T_VAR").Add(new Row
                {
                    ["VARUNIID"] = A(v, "VARUNIID"), ["VNAM"] = A(v, "VNAM"), ["VARTYP"] = type, ["VPROCTP"] = "1",
                    ["IOBJNM"] = iobj, ["VPARSEL"] = A(v, "VPARSEL"), ["VARINPUT"] = "X", ["ENTRYTP"] = "1", ["LOW"] = A(v, "VALUE"), ["CONTEXT_FREE"] = "X",
                });
                call.Table("C_T_ELTDIR").Add(new Row { ["ELTUID"] = A(v, "VARUNIID"), ["DEFTP"] = "VAR", ["REUSABLE"] = "X", ["TXTLG"] = A(v, "TEXT") });
                call.Table("C_T_COMPDIR").Add(new Row { ["COMPUID"] = A(v, "VARUNIID"), ["COMPID"] = A(v, "VNAM") });
            }
        }

        /// <summary>
        /// RSZ_X_COMPONENT_GET: a component with every element it uses (by I_COMPUID, I_COMPID or I_GENUNIID); with
        /// I_WITH_TEMPLATES the reusable components of type I_TEMPLATE_TYPE on I_BY_INFOCUBE; with I_VARIABLE_INFOOBJECT its variables.
        /// </summary>
        public static void ComponentGet(Session session, RfcCall call)
        {
            Begin(session);
            call.Set("E_BACKUP_EXISTS", "");
            call.Table("E_T_HIER_INFO");
            if (call.Text("I_VARIABLE_INFOOBJECT") != "" || call.Text("I_TEMPLATE_TYPE") == "VAR")
            {
                string iobj = call.Text("I_VARIABLE_INFOOBJECT"), types = call.Text("I_VARIABLE_TYPES").Trim();
                Func<string, bool> typeOk = t => types == "" || types == "T" || types.Contains(t);
                PutTables(call, Components().Where(c => Info(c).Text("DEFTP") == "VAR" && Rows(Element(c), "VAR").Any(v => v.Text("IOBJNM") == iobj && typeOk(v.Text("VARTYP")))));
                if (iobj != "") PutMasterVariables(call, iobj, typeOk);
                call.Set("E_SUBRC", 0);
                return;
            }
            if (call.Text("I_WITH_TEMPLATES") == "X")
            {
                string cube = call.Text("I_BY_INFOCUBE"), type = call.Text("I_TEMPLATE_TYPE");
                PutTables(call, Components().Where(c => Info(c).Text("INFOCUBE") == cube && (type == "" || Info(c).Text("DEFTP") == type)).SelectMany(Closure));
                call.Set("E_SUBRC", 0);
                return;
            }
            string uid = Find(call);
            if (uid == null)
            {
                Message(session, "023", call.Text("I_COMPID") != "" ? call.Text("I_COMPID") : call.Text("I_COMPUID"));
                Subrc(session, call);
                return;
            }
            PutTables(call, Closure(uid));
            call.Set("E_COMPUID", uid);
            call.Set("E_SUBRC", 0);
        }

        // ---- checks ----

        private static bool NameOk(string name) { return Regex.IsMatch(name ?? "", "^[A-Za-z][A-Za-z0-9_]{0,29}$"); }

        /// <summary>
        /// Checks a sent component: every element it refers to exists (sent or stored), a structure holds members (only
        /// with structures set: the designer asks to save such a query nevertheless), the InfoProvider exists and holds
        /// the InfoObjects that are selected, the formulas use known operators, constant values exist. Adds messages.
        /// </summary>
        private static void Check(Session session, Dictionary<string, List<Row>> tables, bool structures = false)
        {
            Func<string, List<Row>> T = t => tables.TryGetValue(t, out List<Row> r) ? r ?? new List<Row>() : new List<Row>();
            var sent = new HashSet<string>(msOwner.SelectMany(o => T(o.Key).Select(r => r.Text(o.Value))).Where(u => u != ""));
            Func<string, bool> exists = u => sent.Contains(u) || Element(u) != null || Cube.MasterData.Elements("VARIABLE").Any(v => A(v, "VARUNIID") == u);
            foreach (Row x in T("ELTXREF"))
                if (!exists(x.Text("TELTUID"))) Message(session, "104", x.Text("SELTUID"), x.Text("TELTUID"));
            foreach (Row d in T("ELTDIR").Where(d => structures && d.Text("DEFTP") == "STR"))
                if (!T("ELTXREF").Any(x => x.Text("SELTUID") == d.Text("ELTUID"))) Message(session, "112", d.Text("TXTLG"));
            foreach (Row c in T("CALC"))
            {
                if (c.Text("OPERA") != "" && c.Text("OPERA") != "T" && !OperatorNames.Contains(c.Text("OPERA"))) Message(session, "106", c.Text("ELTUID"), c.Text("OPERA"));
                foreach (string n in new[] { "1", "2" })
                    if ((c.Text("O" + n + "FLG") == "K" || c.Text("O" + n + "FLG") == "V") && !exists(c.Text("OPER" + n))) Message(session, "104", c.Text("ELTUID"), c.Text("OPER" + n));
            }
            var cubes = T("COMPIC").Select(r => r.Text("INFOCUBE")).Where(c => c != "").Distinct().ToList();
            if (T("ELTDIR").Any(e => e.Text("DEFTP") == "REP") && cubes.Count == 0) Message(session, "107");
            foreach (string name in cubes)
            {
                Cube cube = Cube.Find(name);
                if (cube == null) { Message(session, "101", name); continue; }
                var known = new HashSet<string>(InfoObjects(cube).Select(r => r.Text("IOBJNM"))) { Cube.Structure, "1CUDIM", "1CONDITION", "1EXCEPTION", "" };
                foreach (Row r in T("SELECT").Concat(T("RANGE")))
                    if (!known.Contains(r.Text("IOBJNM")) && !known.Contains(Regex.Replace(r.Text("IOBJNM"), "__.*$", ""))) Message(session, "105", r.Text("IOBJNM"), name);
                foreach (Row r in T("RANGE").Where(r => r.Text("LOWFLAG") == "1" && r.Text("LOW") != "" && cube.Fields.ContainsKey(r.Text("IOBJNM"))))
                    if (!Cube.ValueExists(r.Text("IOBJNM"), r.Text("LOW"))) Message(session, "108", r.Text("LOW"), r.Text("IOBJNM"));
            }
        }

        private static Dictionary<string, List<Row>> SentTables(RfcCall call)
        {
            return msOwner.Keys.ToDictionary(t => t, t => call.Table("C_T_" + t));
        }

        /// <summary>RSZ_X_QUERY_CHECK: checks the sent query tables; errors and warnings come back through RSZ_X_MESSAGES_GET.</summary>
        public static void QueryCheck(Session session, RfcCall call)
        {
            Begin(session);
            Check(session, SentTables(call), true);
            Subrc(session, call);
        }

        /// <summary>RSZ_X_COMPONENT_NAME_CHECK: a technical name starts with a letter and has up to 30 letters, digits and underscores.</summary>
        public static void ComponentNameCheck(Session session, RfcCall call)
        {
            Begin(session);
            if (!NameOk(call.Text("I_COMPID").Trim())) Message(session, "102", call.Text("I_COMPID"));
            Subrc(session, call);
        }

        /// <summary>RSZ_X_COMPONENT_EXIST: whether a component (or a variable of masterdata.xml, or an object of the open dialog's store) has this name or uid.</summary>
        public static void ComponentExist(Session session, RfcCall call)
        {
            Begin(session);
            string uid = Find(call);
            Row info = uid == null ? null : Info(uid);
            if (info == null && call.Text("I_COMPID").Trim() != "")
            {
                string name = call.Text("I_COMPID").Trim();
                XElement v = Cube.MasterData.Elements("VARIABLE").FirstOrDefault(x => string.Equals(A(x, "VNAM"), name, StringComparison.OrdinalIgnoreCase));
                string key = v != null ? null : Store.Keys("QUERY").FirstOrDefault(k => string.Equals((Store.Get("QUERY", k) as Row)?.Text("TECHNAME"), name, StringComparison.OrdinalIgnoreCase));
                if (v != null) info = new Row { ["COMPUID"] = A(v, "VARUNIID"), ["COMPID"] = A(v, "VNAM"), ["DEFTP"] = "VAR", ["TXTLG"] = A(v, "TEXT") };
                else if (key != null) info = new Row { ["COMPUID"] = key, ["COMPID"] = ((Row)Store.Get("QUERY", key)).Text("TECHNAME"), ["DEFTP"] = "REP", ["TXTLG"] = ((Row)Store.Get("QUERY", key)).Text("TEXT"), ["INFOCUBE"] = ((Row)Store.Get("QUERY", key)).Text("INFOPROV") };
            }
            if (info == null)
            {
                call.Set("E_COMPONENT_NOT_FOUND", "X");
                Message(session, "023", call.Text("I_COMPID") != "" ? call.Text("I_COMPID") : call.Text("I_COMPUID"));
                Subrc(session, call);
                return;
            }
            call.Set("E_COMPONENT_NOT_FOUND", "");
            call.Set("E_COMPID", info.Text("COMPID"));
            call.Set("E_COMPUID", info.Text("COMPUID"));
            call.Set("E_DEFTP", info.Text("DEFTP"));
            call.Set("E_INFOCUBE", info.Text("INFOCUBE"));
            call.Set("E_TXTLG", info.Text("TXTLG"));
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_COMPONENT_AUTHTY_CHECK: allowed for a known (or no) InfoProvider; changing or deleting needs the component to be unlocked by others.</summary>
        public static void ComponentAuthorityCheck(Session session, RfcCall call)
        {
            Begin(session);
            if (call.Text("I_INFOCUBE") != "" && Cube.Find(call.Text("I_INFOCUBE")) == null) Message(session, "101", call.Text("I_INFOCUBE"));
            string owner = LockOwner(session, call.Text("I_COMPUID"));
            if (owner != null && call.Text("I_ACTVT") != "03") Message(session, "109", call.Text("I_COMPID") != "" ? call.Text("I_COMPID") : call.Text("I_COMPUID"), owner);
            Subrc(session, call);
        }

        // ---- locks and time stamps ----

        /// <summary>The user who holds the lock on a component in another session, or null.</summary>
        private static string LockOwner(Session session, string uid)
        {
            var l = uid == "" ? null : Store.Get(cLocks, uid) as Row;
            return l == null || (int)l["HANDLE"] == session.Handle || !Server.IsOpen((int)l["HANDLE"]) ? null : l.Text("USER");
        }

        /// <summary>RSZ_X_COMPONENT_ENQUEUE: locks a component for this session unless another session holds it.</summary>
        public static void ComponentEnqueue(Session session, RfcCall call)
        {
            Begin(session);
            string uid = call.Text("I_COMPUID") != "" ? call.Text("I_COMPUID") : Find(call) ?? "";
            call.Table("E_T_ELTTASK");
            lock (msLock)
            {
                string owner = LockOwner(session, uid);
                if (owner != null) { Message(session, "109", uid, owner); call.Set("E_CANCELED", "X"); Subrc(session, call); return; }
                if (uid != "") Store.Put(cLocks, uid, new Row { ["HANDLE"] = session.Handle, ["USER"] = session.User });
            }
            call.Set("E_CANCELED", "");
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_COMPONENT_DEQUEUE: releases this session's lock.</summary>
        public static void ComponentDequeue(Session session, RfcCall call)
        {
            Begin(session);
            string uid = call.Text("I_COMPUID") != "" ? call.Text("I_COMPUID") : Find(call) ?? "";
            lock (msLock)
                if (uid != "" && LockOwner(session, uid) == null) Store.Remove(cLocks, uid);
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_COMPONENT_TIMESTAMP_CHK: the stored time stamp; E_FORCE_RELOAD when it differs from the one sent.</summary>
        public static void ComponentTimestampCheck(Session session, RfcCall call)
        {
            Begin(session);
            string uid = Find(call);
            if (uid == null) { Message(session, "023", call.Text("I_COMPID") != "" ? call.Text("I_COMPID") : call.Text("I_COMPUID")); Subrc(session, call); return; }
            string stamp = Info(uid).Text("TIMESTMP");
            call.Set("E_TIMESTAMP", stamp);
            call.Set("E_FORCE_RELOAD", stamp != call.Text("I_TIMESTAMP").Trim() ? "X" : "");
            call.Set("E_SUBRC", 0);
        }

        // ---- save, delete, where-used, uids ----

        /// <summary>
        /// RSZ_X_COMPONENT_SET_NEW: saves the sent elements. Virtual uids ("!...") get server uids (C_T_UID_SERVER) in
        /// every table; the check must pass and a technical name must be valid and not used by another component.
        /// Each element's rows replace its stored ones; a saved query is listed by the open dialog.
        /// </summary>
        public static void ComponentSetNew(Session session, RfcCall call)
        {
            Begin(session);
            var tables = SentTables(call);
            List<Row> uidServer = call.Table("C_T_UID_SERVER");
            uidServer.Clear();
            var map = new Dictionary<string, string>();
            foreach (var o in msOwner)
                foreach (Row r in tables[o.Key])
                    if (r.Text(o.Value).StartsWith("!") && !map.ContainsKey(r.Text(o.Value))) map[r.Text(o.Value)] = NewUid();
            foreach (List<Row> rows in tables.Values)
                foreach (Row r in rows)
                    foreach (string f in r.Keys.ToList())
                        if (r[f] is string s && map.ContainsKey(s)) r[f] = map[s];
            Check(session, tables);
            foreach (Row dir in tables["COMPDIR"])
            {
                string name = dir.Text("COMPID").Trim();
                if (name == "") continue;
                if (!NameOk(name)) Message(session, "102", name);
                string other = FindByName(name);
                if (other != null && other != dir.Text("COMPUID")) Message(session, "103", name);
            }
            if (HasErrors(session)) { Subrc(session, call); return; }
            uidServer.AddRange(map.Select(m => new Row { ["VIRTUAL"] = m.Key, ["ACTUAL"] = m.Value }));
            string now = Now();
            foreach (Row dir in tables["COMPDIR"])
            {
                dir["TIMESTMP"] = now;
                dir["TSTPNM"] = session.User;
                dir["TSTPDAT"] = now.Substring(0, 8);
                dir["TSTPTIM"] = now.Substring(8);
                if (dir.Text("OWNER") == "") dir["OWNER"] = session.User;
                if (dir.Text("CREATEDDAT") == "") { dir["CREATEDDAT"] = now.Substring(0, 8); dir["CREATEDTIM"] = now.Substring(8); }
                dir["NOT_CHANGED"] = "";
            }
            foreach (Row ic in tables["COMPIC"].Where(r => r.Text("GENUNIID") == ""))
                ic["GENUNIID"] = Info(ic.Text("COMPUID")).Text("GENUNIID") != "" ? Info(ic.Text("COMPUID")).Text("GENUNIID") : NewUid();
            lock (msLock)
            {
                var elements = new Dictionary<string, Dictionary<string, List<Row>>>();
                foreach (var o in msOwner)
                    foreach (Row r in tables[o.Key])
                    {
                        string uid = r.Text(o.Value);
                        if (uid == "") continue;
                        if (!elements.TryGetValue(uid, out var e)) elements[uid] = e = new Dictionary<string, List<Row>>();
                        if (!e.TryGetValue(o.Key, out var rows)) e[o.Key] = rows = new List<Row>();
                        rows.Add(r);
                    }
                foreach (var e in elements) Store.Put(cElements, e.Key, e.Value);
            }
            foreach (Row dir in tables["COMPDIR"])
            {
                Row info = Info(dir.Text("COMPUID"));
                if (info.Text("DEFTP") != "REP") continue;
                var obj = Store.Get("QUERY", info.Text("GENUNIID")) as Row ?? new Row();
                obj["TECHNAME"] = info.Text("COMPID");
                obj["TEXT"] = info.Text("TXTLG");
                obj["INFOPROV"] = info.Text("INFOCUBE");
                obj["LAST_CHANGED"] = now;
                obj["LAST_CHANGED_BY"] = session.User;
                Store.Put("QUERY", info.Text("GENUNIID"), obj);
            }
            string root = call.Text("I_COMPUID");
            if (map.ContainsKey(root)) root = map[root];
            call.Set("E_GENUNIID", Info(root).Text("GENUNIID"));
            // Stored: warnings of the check stay readable, but the designer takes 4 for a save that failed.
            call.Set("E_SUBRC", 0);
        }

        /// <summary>The stored components that use an element (directly or through others), without the element itself.</summary>
        private static List<string> UsedBy(string uid)
        {
            return Components().Where(c => c != uid && Closure(c).Contains(uid)).ToList();
        }

        /// <summary>RSZ_X_COMPONENT_DELETE: deletes a component that nothing uses, with its own (not reusable) elements; variables only with I_DELETE_VARIABLES.</summary>
        public static void ComponentDelete(Session session, RfcCall call)
        {
            Begin(session);
            string uid = call.Text("I_COMPUID");
            if (Element(uid) == null) { Message(session, "023", uid); Subrc(session, call); return; }
            List<string> users = UsedBy(uid);
            if (users.Count > 0) { Message(session, "110", Info(uid).Text("COMPID"), Info(users[0]).Text("COMPID")); Subrc(session, call); return; }
            string owner = LockOwner(session, uid);
            if (owner != null) { Message(session, "109", Info(uid).Text("COMPID"), owner); Subrc(session, call); return; }
            lock (msLock)
            {
                Store.Remove("QUERY", Info(uid).Text("GENUNIID"));
                List<string> closure = Closure(uid);
                foreach (string e in closure)
                {
                    bool own = e == uid || Rows(Element(e), "COMPDIR").Count == 0 && Info(e).Text("DEFTP") != "VAR";
                    bool variable = Info(e).Text("DEFTP") == "VAR" && call.Text("I_DELETE_VARIABLES") == "X";
                    if ((own || variable) && Components().Where(c => !closure.Contains(c)).All(c => !Closure(c).Contains(e))) Store.Remove(cElements, e);
                }
                Store.Remove(cLocks, uid);
            }
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_WHERE_USED_LIST_GET: the stored components that use an element.</summary>
        public static void WhereUsedListGet(Session session, RfcCall call)
        {
            Begin(session);
            List<Row> info = call.Table("E_T_WHERE_USED_INFO"), list = call.Table("E_T_WHERE_USED_LIST");
            call.Table("E_T_TREESTRUCTURE");
            foreach (string c in UsedBy(call.Text("I_ELTUID")))
            {
                Row i = Info(c);
                string typeText = A(Doc.Elements("DEFTP").FirstOrDefault(d => A(d, "ID") == i.Text("DEFTP")), "TEXT");
                info.Add(new Row { ["GUID"] = c, ["TECHNAME"] = i.Text("COMPID"), ["TEXT"] = i.Text("TXTLG"), ["TYPE"] = i.Text("DEFTP"), ["TYPE_TEXT"] = typeText });
                list.Add(new Row { ["GUID"] = c, ["TECHNAME"] = i.Text("COMPID"), ["TEXT"] = i.Text("TXTLG"), ["NODETYPE"] = i.Text("DEFTP"), ["INFOPROVIDER"] = i.Text("INFOCUBE") });
            }
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RSZ_X_NEW_UID_GET: NUMBER new uids.</summary>
        public static void NewUidGet(Session session, RfcCall call)
        {
            int n = 0;
            foreach (Row p in call.Table("I_T_PARAMS")) n += int.TryParse(p.Text("NUMBER"), out int k) ? k : 0;
            List<Row> result = call.Table("E_T_PARAMS");
            result.Clear();
            for (int i = 0; i < Math.Max(n, 1); i++) result.Add(new Row { ["UID"] = NewUid() });
            call.Set("E_SUBRC", 0);
        }
    }
}
