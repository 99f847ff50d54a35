// Stand-in for the remote data-warehouse server (not the real server): the analysis engine. A cube of facts
// (data/facts.xml), the navigation state of a data provider and the result grid aggregated from the facts by the
// characteristics on the axes and the filters. Texts and hierarchies come from data/masterdata.xml.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    /// <summary>A key figure of the structure; a member of a structure of selections has no Field, only its Eltuid, Text and Filter.</summary>
    public class KeyFigure
    {
        public string Eltuid, Field, Text;
        public int Decimals;
        /// <summary>The restriction of a restricted key figure (of a query the designer stored), else null.</summary>
        public Dictionary<string, List<Selection>> Filter;
        /// <summary>A local formula's steps by id (operator, operand type 1, operand 1, type 2, operand 2) and its top step; none for a key figure of the facts.</summary>
        public Dictionary<string, string[]> Steps;
        public string Top;
        /// <summary>The uid of the structure member it stands for (a query the designer stored), else null.</summary>
        public string Uid;
    }

    /// <summary>A condition or an exception of a query the designer stored, active "X" or "", with its lines.</summary>
    public class Condition
    {
        public string Eltuid, Text, Active;
        public bool Exception;
        public readonly List<ConditionLine> Lines = new List<ConditionLine>();
    }

    /// <summary>A line of a condition or exception: the key figure (none: an exception's every one), operator, values and an exception's alert level.</summary>
    public class ConditionLine
    {
        public KeyFigure KeyFigure;
        public string Opt, Low, High, AlertLevel;

        public bool Meets(double v)
        {
            double low, high;
            double.TryParse(Low, NumberStyles.Float, CultureInfo.InvariantCulture, out low);
            double.TryParse(High, NumberStyles.Float, CultureInfo.InvariantCulture, out high);
            switch (Opt)
            {
                case "EQ": return v == low;
                case "NE": return v != low;
                case "LT": return v < low;
                case "LE": return v <= low;
                case "GT": return v > low;
                case "GE": return v >= low;
                case "BT": return v >= low && v <= high;
                case "NB": return v < low || v > high;
                default: return true; // top and bottom N and the like are not evaluated
            }
        }
    }

    /// <summary>A structure of a query the designer stored whose members restrict characteristics, not key figures.</summary>
    public class SelectionStructure
    {
        public string Text;
        public readonly List<KeyFigure> Members = new List<KeyFigure>();
    }

    /// <summary>A cube: its characteristics (InfoObject to fact field), key figures, queries and facts.</summary>
    public class Cube
    {
        public const string Structure = "1KYFNM";
        public string Name, Text;
        public readonly Dictionary<string, string> Fields = new Dictionary<string, string>();
        public readonly List<KeyFigure> KeyFigures = new List<KeyFigure>();
        public readonly List<XElement> Queries = new List<XElement>();
        public readonly List<XElement> Facts = new List<XElement>();

        private static List<Cube> msCubes;

        public static IEnumerable<Cube> All
        {
            get
            {
                if (msCubes != null) return msCubes;
                var cubes = new List<Cube>();
                XElement doc = Data.Document("facts") ?? new XElement("FACTS");
                foreach (XElement c in doc.Elements("CUBE"))
                {
                    var cube = new Cube { Name = (string)c.Attribute("INFOCUBE"), Text = (string)c.Attribute("TEXT") };
                    foreach (XElement ch in c.Elements("CHARACTERISTIC")) cube.Fields[(string)ch.Attribute("IOBJNM")] = (string)ch.Attribute("FIELD");
                    foreach (XElement k in c.Elements("KEYFIGURE"))
                        cube.KeyFigures.Add(new KeyFigure { Eltuid = (string)k.Attribute("ELTUID"), Field = (string)k.Attribute("FIELD"), Text = (string)k.Attribute("TEXT"), Decimals = (int?)k.Attribute("DECIMALS") ?? 0 });
                    cube.Queries.AddRange(c.Elements("QUERY"));
                    cube.Facts.AddRange(c.Elements("FACT"));
                    cubes.Add(cube);
                }
                return msCubes = cubes;
            }
        }

        public static Cube Find(string name) { return All.FirstOrDefault(c => c.Name == name); }

        public static XElement FindQuery(string compId, out Cube cube)
        {
            foreach (Cube c in All)
            {
                XElement q = c.Queries.FirstOrDefault(e => (string)e.Attribute("COMPID") == compId);
                if (q != null) { cube = c; return q; }
            }
            cube = null;
            return null;
        }

        private static XElement msMasterData;
        public static XElement MasterData { get { return msMasterData ?? (msMasterData = Data.Document("masterdata") ?? new XElement("MASTERDATA")); } }

        public static XElement InfoObject(string iobj)
        {
            return MasterData.Elements("INFOOBJECT").FirstOrDefault(e => (string)e.Attribute("IOBJNM") == iobj);
        }

        public static string InfoObjectText(string iobj)
        {
            if (iobj == Structure) return "Key Figures";
            XElement e = InfoObject(iobj);
            return e == null ? iobj : (string)e.Attribute("TEXT");
        }

        public static string ValueText(string iobj, string key)
        {
            if (key == "") return "Not assigned";
            XElement e = InfoObject(iobj);
            XElement v = e == null ? null : e.Elements("VALUE").FirstOrDefault(x => (string)x.Attribute("KEY") == key);
            if (v != null) return (string)v.Attribute("TEXT");
            XElement node = Hierarchy(iobj) == null ? null : Hierarchy(iobj).Elements("NODE").FirstOrDefault(n => (string)n.Attribute("KEY") == key);
            return node == null ? key : (string)node.Attribute("TEXT");
        }

        public static bool ValueExists(string iobj, string key)
        {
            XElement e = InfoObject(iobj);
            return e != null && e.Elements("VALUE").Any(x => (string)x.Attribute("KEY") == key);
        }

        public static XElement Hierarchy(string iobj)
        {
            return MasterData.Elements("HIERARCHY").FirstOrDefault(h => (string)h.Attribute("IOBJNM") == iobj);
        }

        public string Value(XElement fact, string iobj) { return (string)fact.Attribute(Fields[iobj]) ?? ""; }

        public static double Number(XElement fact, KeyFigure kf)
        {
            double d;
            double.TryParse((string)fact.Attribute(kf.Field), NumberStyles.Float, CultureInfo.InvariantCulture, out d);
            return d;
        }
    }

    /// <summary>A selection line on a characteristic (SIGN I/E, OPT EQ/BT).</summary>
    public class Selection
    {
        public string Sign = "I", Opt = "EQ", Low = "", High = "";
        public bool Matches(string v)
        {
            bool hit = Opt == "BT" ? string.CompareOrdinal(v, Low) >= 0 && string.CompareOrdinal(v, High) <= 0 : v == Low;
            return Sign == "E" ? !hit : hit;
        }
    }

    /// <summary>The navigation state of a data provider; BACK returns to a copy kept before each step.</summary>
    public class NavState
    {
        public List<string> Rows = new List<string>(), Columns = new List<string>(), Free = new List<string>();
        public Dictionary<string, List<Selection>> Filters = new Dictionary<string, List<Selection>>();
        public Dictionary<string, string> Presentation = new Dictionary<string, string>();
        public HashSet<string> NoResults = new HashSet<string>();
        public string SortIobj = "", SortType = "K", SortDir = "A", SortKeyFigure = "";
        public string HierarchyIobj = "";
        public HashSet<string> Expanded = new HashSet<string>();
        public Dictionary<string, string> Properties = new Dictionary<string, string>();

        public NavState Copy()
        {
            return new NavState
            {
                Rows = new List<string>(Rows), Columns = new List<string>(Columns), Free = new List<string>(Free),
                Filters = Filters.ToDictionary(f => f.Key, f => new List<Selection>(f.Value)),
                Presentation = new Dictionary<string, string>(Presentation), NoResults = new HashSet<string>(NoResults),
                SortIobj = SortIobj, SortType = SortType, SortDir = SortDir, SortKeyFigure = SortKeyFigure,
                HierarchyIobj = HierarchyIobj, Expanded = new HashSet<string>(Expanded),
                Properties = new Dictionary<string, string>(Properties),
            };
        }

        public static NavState FromQuery(XElement query)
        {
            var s = new NavState();
            s.Rows.AddRange(Split((string)query.Attribute("ROWS")));
            s.Columns.AddRange(Split((string)query.Attribute("COLUMNS")));
            if (!s.Rows.Contains(Cube.Structure) && !s.Columns.Contains(Cube.Structure)) s.Columns.Add(Cube.Structure);
            s.Free.AddRange(Split((string)query.Attribute("FREE")));
            return s;
        }

        public static IEnumerable<string> Split(string list)
        {
            return (list ?? "").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>Moves a characteristic to an axis (X columns, Y rows, else free) at a 1-based position (0: at the end).</summary>
        public void Move(string iobj, string axis, int position)
        {
            Rows.Remove(iobj); Columns.Remove(iobj); Free.Remove(iobj);
            List<string> target = axis == "X" ? Columns : axis == "Y" ? Rows : Free;
            int at = position <= 0 || position > target.Count ? target.Count : position - 1;
            target.Insert(at, iobj);
        }

        public string AxisOf(string iobj)
        {
            return Rows.Contains(iobj) ? "Y" : Columns.Contains(iobj) ? "X" : "";
        }

        /// <summary>As text for a saved view: one line per part.</summary>
        public string Save()
        {
            return string.Join("\n", new[]
            {
                string.Join(" ", Rows), string.Join(" ", Columns), string.Join(" ", Free),
                string.Join(";", Filters.Select(f => f.Key + "=" + string.Join(",", f.Value.Select(s => s.Sign + "|" + s.Opt + "|" + s.Low + "|" + s.High)))),
                SortIobj + "|" + SortType + "|" + SortDir + "|" + SortKeyFigure,
            });
        }

        public static NavState Load(string text)
        {
            string[] l = text.Split('\n');
            var s = new NavState();
            s.Rows.AddRange(Split(l[0])); s.Columns.AddRange(Split(l[1])); s.Free.AddRange(Split(l[2]));
            foreach (string f in l[3].Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] kv = f.Split('=');
                s.Filters[kv[0]] = kv[1].Split(',').Select(x => x.Split('|')).Select(p => new Selection { Sign = p[0], Opt = p[1], Low = p[2], High = p[3] }).ToList();
            }
            string[] sort = l[4].Split('|');
            s.SortIobj = sort[0]; s.SortType = sort[1]; s.SortDir = sort[2]; s.SortKeyFigure = sort[3];
            return s;
        }
    }

    /// <summary>One cell of the result grid (1-based X column, Y row), CONTENT being the client's cell type code.</summary>
    public class GridCell
    {
        public const int Blank = 0, Header = 1, ColumnKey = 2, RowKey = 4, StructureMember = 6, Data = 9;
        public int X, Y, Type;
        public bool Result;
        public string Text = "", Iobjnm = "", Value = "", Eltuid1 = "", TLevel = "", NodeIobjnm = "", AlertLevel = "";
        public int Row, Column;
    }

    /// <summary>Computes the result grid of a navigation state.</summary>
    public class ResultSet
    {
        /// <summary>One member of an axis tuple: a characteristic value, a hierarchy node, a key figure or the result.</summary>
        private class Member
        {
            public string Iobjnm, Key, NodeIobjnm = "";
            public int Level;
            public bool Result;
            public KeyFigure KeyFigure, Selection;
        }

        public readonly List<GridCell> Cells = new List<GridCell>();
        public int MaxX, MaxY;

        private readonly List<KeyFigure> mKeyFigures;
        private readonly IDictionary<string, SelectionStructure> mStructures;

        /// <summary>
        /// The grid of the state on the facts that pass its filters and the others given (variables, the query's fixed filter), with the key figures
        /// (the query's and local formulas) and the query's structures of selections by name; an active condition keeps the lines of characteristic
        /// values one of its lines holds for, an active exception gives a data cell the alert level of its first line that holds.
        /// </summary>
        public ResultSet(Cube cube, NavState state, IEnumerable<IDictionary<string, List<Selection>>> filters, string decimalSeparator, IEnumerable<KeyFigure> keyFigures,
            IDictionary<string, SelectionStructure> structures, IEnumerable<Condition> conditions)
        {
            mKeyFigures = keyFigures.ToList();
            mStructures = structures;
            List<XElement> facts = cube.Facts.Where(f => Selected(cube, f, state.Filters) && filters.All(x => Selected(cube, f, x))).ToList();
            List<List<Member>> rowTuples = Tuples(cube, state, state.Rows, facts);
            List<List<Member>> colTuples = Tuples(cube, state, state.Columns, facts);

            if (state.SortKeyFigure != "" && !state.Rows.Contains(Cube.Structure))
            {
                KeyFigure kf = mKeyFigures.FirstOrDefault(k => k.Eltuid == state.SortKeyFigure);
                if (kf != null)
                {
                    var details = rowTuples.Where(t => !t.Any(m => m.Result)).ToList();
                    var sorted = details.OrderBy(t => Aggregate(cube, facts, t, new List<Member>(), kf)).ToList();
                    if (state.SortDir == "D") sorted.Reverse();
                    rowTuples = sorted.Concat(rowTuples.Where(t => t.Any(m => m.Result))).ToList();
                }
            }

            foreach (Condition c in conditions.Where(c => !c.Exception && c.Active == "X" && c.Lines.Any(l => l.KeyFigure != null)))
                rowTuples = rowTuples.Where(t => t.Any(m => m.Result) || t.All(m => m.KeyFigure != null)
                    || c.Lines.Any(l => l.KeyFigure != null && l.Meets(Aggregate(cube, facts, t, new List<Member>(), l.KeyFigure)))).ToList();
            List<ConditionLine> alerts = conditions.Where(c => c.Exception && c.Active == "X").SelectMany(c => c.Lines).ToList();

            int headerRows = Math.Max(1, state.Columns.Count);
            int headerCols = state.Rows.Count;
            MaxX = headerCols + colTuples.Count;
            MaxY = headerRows + rowTuples.Count;

            for (int j = 0; j < headerCols; j++)
                Add(new GridCell { X = j + 1, Y = headerRows, Type = GridCell.Header, Text = mStructures.ContainsKey(state.Rows[j]) ? mStructures[state.Rows[j]].Text : Cube.InfoObjectText(state.Rows[j]), Iobjnm = state.Rows[j] });
            for (int c = 0; c < colTuples.Count; c++)
                for (int i = 0; i < colTuples[c].Count; i++)
                    Add(HeaderCell(colTuples[c][i], headerCols + c + 1, i + 1, GridCell.ColumnKey, state));
            for (int r = 0; r < rowTuples.Count; r++)
            {
                for (int j = 0; j < rowTuples[r].Count; j++)
                    Add(HeaderCell(rowTuples[r][j], j + 1, headerRows + r + 1, GridCell.RowKey, state));
                for (int c = 0; c < colTuples.Count; c++)
                {
                    KeyFigure kf = rowTuples[r].Concat(colTuples[c]).Select(m => m.KeyFigure).FirstOrDefault(k => k != null);
                    if (kf == null) continue;
                    double value = Aggregate(cube, facts, rowTuples[r], colTuples[c], kf);
                    string text = value.ToString("N" + kf.Decimals, CultureInfo.InvariantCulture).Replace(",", "");
                    if (decimalSeparator == ",") text = text.Replace(".", ",");
                    Add(new GridCell { X = headerCols + c + 1, Y = headerRows + r + 1, Type = GridCell.Data, Text = text, Eltuid1 = kf.Eltuid, Row = r + 1, Column = c + 1,
                        AlertLevel = alerts.Where(l => (l.KeyFigure == null || l.KeyFigure == kf) && l.Meets(value)).Select(l => l.AlertLevel).FirstOrDefault() ?? "" });
                }
            }
        }

        private void Add(GridCell cell) { Cells.Add(cell); }

        private static GridCell HeaderCell(Member m, int x, int y, int type, NavState state)
        {
            var cell = new GridCell { X = x, Y = y, Iobjnm = m.Iobjnm, TLevel = m.Level == 0 ? "" : m.Level.ToString(), NodeIobjnm = m.NodeIobjnm };
            if (m.KeyFigure != null || m.Selection != null)
            {
                cell.Type = GridCell.StructureMember; cell.Text = (m.KeyFigure ?? m.Selection).Text; cell.Value = (m.KeyFigure ?? m.Selection).Eltuid;
            }
            else if (m.Result)
            {
                cell.Type = type; cell.Text = "Overall Result"; cell.Result = true;
            }
            else
            {
                cell.Type = type; cell.Value = m.Key;
                string presentation;
                state.Presentation.TryGetValue(m.Iobjnm, out presentation);
                string text = Cube.ValueText(m.Iobjnm, m.Key);
                cell.Text = presentation == "2" ? m.Key : presentation == "0" ? m.Key + " " + text : presentation == "3" ? text + " " + m.Key : presentation == "6" ? "" : text;
            }
            return cell;
        }

        private static bool Selected(Cube cube, XElement fact, IDictionary<string, List<Selection>> filters)
        {
            foreach (var f in filters)
            {
                if (!cube.Fields.ContainsKey(f.Key) || f.Value.Count == 0) continue;
                string v = cube.Value(fact, f.Key);
                var includes = f.Value.Where(s => s.Sign == "I").ToList();
                if (includes.Count > 0 && !includes.Any(s => s.Matches(HierarchyLeaf(f.Key, s, v)))) return false;
                if (f.Value.Where(s => s.Sign == "E").Any(s => !s.Matches(v))) return false;
            }
            return true;
        }

        /// <summary>A selection on a hierarchy node matches the leaves below it: the value then stands for the node.</summary>
        private static string HierarchyLeaf(string iobj, Selection s, string v)
        {
            XElement h = Cube.Hierarchy(iobj);
            if (h == null || s.Opt != "EQ" || Cube.ValueExists(iobj, s.Low)) return v;
            return Leaves(h, s.Low).Contains(v) ? s.Low : v;
        }

        private static List<string> Leaves(XElement h, string nodeKey)
        {
            XElement node = h.Elements("NODE").FirstOrDefault(n => (string)n.Attribute("KEY") == nodeKey);
            if (node == null) return new List<string>();
            var children = h.Elements("NODE").Where(n => (string)n.Attribute("PARENT") == (string)node.Attribute("NODEKEY")).ToList();
            if (children.Count == 0) return new List<string> { nodeKey };
            return children.SelectMany(c => Leaves(h, (string)c.Attribute("KEY"))).ToList();
        }

        /// <summary>The tuples of an axis: combinations of the values present in the facts and the members of the structures, each group closed by its result (split by the members of a structure that follows); an empty axis has one empty tuple (the totals).</summary>
        private List<List<Member>> Tuples(Cube cube, NavState state, List<string> axis, List<XElement> facts)
        {
            var tuples = new List<List<Member>> { new List<Member>() };
            foreach (string iobj in axis)
            {
                var next = new List<List<Member>>();
                foreach (List<Member> t in tuples)
                {
                    bool structure = iobj == Cube.Structure || mStructures.ContainsKey(iobj);
                    if (t.Any(m => m.Result) && !structure) { next.Add(t.Concat(new[] { new Member { Iobjnm = iobj, Result = true } }).ToList()); continue; }
                    foreach (Member m in Members(cube, state, iobj, facts.Where(f => Matches(cube, f, t)).ToList()))
                        next.Add(t.Concat(new[] { m }).ToList());
                    if (!structure && !state.NoResults.Contains(iobj) && t.All(m => m.KeyFigure == null) && t.Count == 0 && state.HierarchyIobj != iobj)
                        next.Add(t.Concat(new[] { new Member { Iobjnm = iobj, Result = true } }).ToList());
                }
                tuples = next;
            }
            return axis.Count == 0 ? tuples : tuples.Where(t => t.Count > 0).ToList();
        }

        private IEnumerable<Member> Members(Cube cube, NavState state, string iobj, List<XElement> facts)
        {
            if (iobj == Cube.Structure)
                return mKeyFigures.Select(k => new Member { Iobjnm = iobj, KeyFigure = k });
            if (mStructures.ContainsKey(iobj))
                return mStructures[iobj].Members.Select(k => new Member { Iobjnm = iobj, Selection = k });
            var keys = facts.Select(f => cube.Value(f, iobj)).Distinct().ToList();
            if (state.HierarchyIobj == iobj && Cube.Hierarchy(iobj) != null)
                return HierarchyMembers(Cube.Hierarchy(iobj), "", 1, state, keys);
            IEnumerable<string> ordered = state.SortIobj == iobj && state.SortType == "T"
                ? keys.OrderBy(k => Cube.ValueText(iobj, k), StringComparer.Ordinal)
                : keys.OrderBy(k => k, StringComparer.Ordinal);
            if (state.SortIobj == iobj && state.SortDir == "D") ordered = ordered.Reverse();
            return ordered.Select(k => new Member { Iobjnm = iobj, Key = k });
        }

        /// <summary>The nodes below a parent that have posted leaves; an expanded node shows its children after it.</summary>
        private static IEnumerable<Member> HierarchyMembers(XElement h, string parent, int level, NavState state, List<string> posted)
        {
            string iobj = (string)h.Attribute("IOBJNM");
            foreach (XElement n in h.Elements("NODE").Where(n => ((string)n.Attribute("PARENT") ?? "") == parent))
            {
                string key = (string)n.Attribute("KEY");
                if (!Leaves(h, key).Any(posted.Contains)) continue;
                string nodeIobj = (string)n.Attribute("IOBJNM");
                yield return new Member { Iobjnm = iobj, Key = key, Level = level, NodeIobjnm = nodeIobj == iobj ? "" : nodeIobj };
                if (state.Expanded.Contains(key))
                    foreach (Member child in HierarchyMembers(h, (string)n.Attribute("NODEKEY"), level + 1, state, posted)) yield return child;
            }
        }

        private static bool Matches(Cube cube, XElement fact, IEnumerable<Member> tuple)
        {
            foreach (Member m in tuple)
            {
                if (m.KeyFigure != null || m.Result) continue;
                if (m.Selection != null) { if (!Selected(cube, fact, m.Selection.Filter)) return false; continue; }
                string v = cube.Value(fact, m.Iobjnm);
                if (v == m.Key) continue;
                XElement h = Cube.Hierarchy(m.Iobjnm);
                if (m.NodeIobjnm != "" && h != null && Leaves(h, m.Key).Contains(v)) continue;
                return false;
            }
            return true;
        }

        private double Aggregate(Cube cube, List<XElement> facts, List<Member> row, List<Member> col, KeyFigure kf)
        {
            if (kf.Steps != null) return Step(kf, kf.Top, k => Aggregate(cube, facts, row, col, k));
            return facts.Where(f => Matches(cube, f, row) && Matches(cube, f, col) && (kf.Filter == null || Selected(cube, f, kf.Filter))).Sum(f => Cube.Number(f, kf));
        }

        /// <summary>A step of a local formula on the values of the cell's key figures.</summary>
        private double Step(KeyFigure formula, string id, Func<KeyFigure, double> value)
        {
            string[] s = formula.Steps[id];
            Func<string, string, double> operand = (type, o) =>
            {
                double d;
                if (type == "FORMULA") return Step(formula, o, value);
                if (type == "ELEMENT") return value(mKeyFigures.First(k => k.Eltuid == o));
                double.TryParse(o, NumberStyles.Float, CultureInfo.CurrentCulture, out d);
                return d;
            };
            double a = operand(s[1], s[2]), b = s[3] == "NULL" ? 0 : operand(s[3], s[4]);
            switch (s[0])
            {
                case "+": return a + b;
                case "-": return a - b;
                case "*": return a * b;
                case "/": return a / b;
                case "**": return Math.Pow(a, b);
                case "EXP": return Math.Exp(a);
                case "LOG": return Math.Log(a);
                case "LOG10": return Math.Log10(a);
                case "SQRT": return Math.Sqrt(a);
                default: return a; // "=" and NODIM
            }
        }
    }
}
