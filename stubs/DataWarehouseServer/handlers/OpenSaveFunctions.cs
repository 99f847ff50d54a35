// Stand-in for the remote data-warehouse server (not the real server): the open/save dialogs' object services
// RSOBJS_* (object types, views, nodes, checks, delete, history, favourites, roles, InfoAreas), answered from
// data/opensave.xml and the Store.
// Saved objects: Store kind QUERY (type QU), VIEW (VWQV), WORKBOOK (WB), else the type code; key = the object's
// key; value = a Row with TECHNAME, TEXT, INFOPROV, QUERY (a view's query key), LAST_CHANGED (yyyyMMddHHmmss, UTC)
// and LAST_CHANGED_BY. Other handlers that save objects put them there; the dialogs then list them.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    public static class OpenSaveFunctions
    {
        private const string cFolders = "OS_FOLDERS";
        private const string cHistory = "OS_HISTORY";
        private const string cFavoritesRoot = "FA_ROOT";
        private const string cRolesRoot = "RO_ROOT";
        internal static readonly object msLock = new object();
        private static bool msSeeded;
        private static int msNextId;

        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Functions.Register("RSOBJS_INIT", Init);
            Functions.Register("RSOBJS_GET_NODES", GetNodes);
            Functions.Register("RSOBJS_CHECK", Check);
            Functions.Register("RSOBJS_ALTER_NODE_REFS", AlterNodeRefs);
            Functions.Register("RSOBJS_DELETE", Delete);
            if (Functions.Find("RSZ_X_MESSAGES_GET") == null)
                Functions.Register("RSZ_X_MESSAGES_GET", (s, c) => { c.Table("E_T_MESG"); c.Set("E_SUBRC", 0); });
        }

        // ---- objects ----

        public static string StoreKind(string objType)
        {
            switch (objType)
            {
                case "QU": return "QUERY";
                case "VWQV": return "VIEW";
                case "WB": return "WORKBOOK";
                default: return objType;
            }
        }

        private static XElement msSeed;

        internal static XElement Seed
        {
            get { return msSeed ?? (msSeed = Data.Document("opensave") ?? new XElement("opensave")); }
        }

        /// <summary>Puts the objects of data/opensave.xml into the Store once (an object saved since keeps its values).</summary>
        internal static void EnsureSeeded()
        {
            lock (msLock)
            {
                if (msSeeded) return;
                msSeeded = true;
                foreach (XElement o in Seed.Elements("object"))
                {
                    string kind = StoreKind((string)o.Attribute("TYPE")), key = (string)o.Attribute("KEY");
                    if (Store.Get(kind, key) != null) continue;
                    var row = new Row();
                    foreach (XAttribute a in o.Attributes().Where(a => a.Name != "TYPE" && a.Name != "KEY")) row[a.Name.LocalName] = a.Value;
                    Store.Put(kind, key, row);
                }
                var roles = new List<Row>();
                foreach (XElement n in Seed.Elements("rolenode"))
                    roles.Add(ToRow(n));
                if (Store.Get(cFolders, "RO") == null) Store.Put(cFolders, "RO", roles);
            }
        }

        private static Row ToRow(XElement e)
        {
            var row = new Row();
            foreach (XAttribute a in e.Attributes()) row[a.Name.LocalName] = a.Value;
            return row;
        }

        internal static Row FindObject(string objType, string key)
        {
            EnsureSeeded();
            return string.IsNullOrEmpty(key) ? null : Store.Get(StoreKind(objType), key) as Row;
        }

        internal static IEnumerable<KeyValuePair<string, Row>> Objects(string objType)
        {
            EnsureSeeded();
            string kind = StoreKind(objType);
            foreach (string key in Store.Keys(kind))
            {
                var row = Store.Get(kind, key) as Row;
                if (row != null) yield return new KeyValuePair<string, Row>(key, row);
            }
        }

        internal static string Now() { return DateTime.UtcNow.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture); }

        internal static string NewId(string prefix)
        {
            lock (msLock) return prefix + (++msNextId).ToString("D6", CultureInfo.InvariantCulture);
        }

        /// <summary>A node of an object: its stored values, its InfoProvider as the attribute.</summary>
        internal static Row ObjectNode(string nodeId, string parentId, string roleKey, string objType, string key, Row obj)
        {
            string changed = obj.Text("LAST_CHANGED");
            string provider = obj.Text("INFOPROV");
            XElement prov = Seed.Elements("infoprovider").FirstOrDefault(p => (string)p.Attribute("ID") == provider);
            return new Row
            {
                ["NODE_ID"] = nodeId, ["PARENT_ID"] = parentId, ["ROLE_KEY"] = roleKey,
                ["OBJ_KEY"] = key, ["OBJ_TYPE"] = objType, ["SUBOBJECT_TYPE"] = objType,
                ["OBJ_TEXT"] = obj.Text("TEXT"), ["OBJ_TECHNAME"] = obj.Text("TECHNAME"),
                ["ATTRIB_KEY"] = provider, ["ATTRIB_TEXT"] = prov == null ? provider : (string)prov.Attribute("TEXT"),
                ["ISFOLDER"] = "", ["EXPANDER"] = "",
                ["LAST_CHANGED"] = changed == "" ? "00000000000000" : changed, ["LAST_CHANGED_BY"] = obj.Text("LAST_CHANGED_BY"),
            };
        }

        private static Row FolderNode(string nodeId, string parentId, string text, string subType = "")
        {
            return new Row
            {
                ["NODE_ID"] = nodeId, ["PARENT_ID"] = parentId, ["ROLE_KEY"] = nodeId, ["OBJ_TEXT"] = text,
                ["SUBOBJECT_TYPE"] = subType, ["ISFOLDER"] = "X", ["EXPANDER"] = "X", ["LAST_CHANGED"] = "00000000000000",
            };
        }

        private static void Fail(RfcCall call, string text, string v1 = "")
        {
            call.Table("E_T_MESSAGE").Add(new Row { ["MSGTY"] = "E", ["MSGID"] = "RSOBJS", ["MSGNO"] = "001", ["MSGV1"] = v1, ["TEXT"] = text.Replace("&1", v1) });
            call.Set("E_SUBRC", 4);
        }

        // ---- RSOBJS_INIT ----

        /// <summary>RSOBJS_INIT: what the dialog offers for an object type (data/opensave.xml objtype), its views and search attributes.</summary>
        public static void Init(Session session, RfcCall call)
        {
            string objType = call.Structure("I_S_PARAMS").Text("OBJ_TYPE");
            XElement t = Seed.Elements("objtype").FirstOrDefault(e => (string)e.Attribute("TYPE") == objType);
            if (t == null) { Fail(call, "Object type &1 is not supported", objType); return; }
            Row init = call.Structure("E_S_INIT_PARAMS");
            foreach (string field in new[] { "SHOW_TECHNAME", "SHOW_PROPERTIES", "KEY_NOT_TECHNAME", "HAS_ATTRIB", "ATTRIB_TEXT", "ALLOW_DELETE" })
                init[field] = (string)t.Attribute(field) ?? "";
            init["OBJ_TYPE_TEXT"] = (string)t.Attribute("TEXT");
            List<Row> views = call.Table("E_T_INIT_PARAMS_TABLE");
            foreach (string mode in new[] { "O", "S" })
                foreach (string view in ((string)t.Attribute("VIEWS") ?? "").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                    views.Add(new Row { ["OBJ_TYPE"] = objType, ["DISP_MODE"] = mode, ["NAME"] = "VIEW", ["VALUE"] = view, ["TEXT"] = view });
            List<Row> attrs = call.Table("E_T_SEARCH_ATTR");
            foreach (XElement a in t.Elements("searchattr"))
                attrs.Add(new Row { ["OBJ_TYPE"] = objType, ["SEARCH_ATR"] = (string)a.Attribute("ID"), ["NAME"] = (string)a.Attribute("TEXT"), ["ATR_TYPE"] = (string)a.Attribute("TYPE") });
            init["HAS_ADV_SEARCH"] = attrs.Count > 0 ? "X" : "";
            call.Set("E_SUBRC", 0);
        }

        // ---- RSOBJS_GET_NODES ----

        /// <summary>
        /// RSOBJS_GET_NODES: the nodes of a view. HI history (newest first), SE search, PR properties of OBJ_KEY,
        /// FA favourites and RO roles (the view node or the expanded folder first, then its children), FO InfoAreas.
        /// </summary>
        public static void GetNodes(Session session, RfcCall call)
        {
            Row p = call.Structure("I_S_PARAMS");
            string objType = p.Text("OBJ_TYPE"), view = p.Text("OBJ_VIEW"), expand = p.Text("EXPAND_NODE_ID");
            List<Row> nodes = call.Table("E_T_NODES");
            call.Table("E_T_NODE_PROPERTIES");
            switch (view)
            {
                case "HI":
                    int n = 0;
                    foreach (Row h in History(session))
                    {
                        if (h.Text("TYPE") != objType) continue;
                        Row obj = FindObject(objType, h.Text("KEY"));
                        if (obj != null) nodes.Add(ObjectNode("H" + (++n).ToString("D6"), "", "", objType, h.Text("KEY"), obj));
                    }
                    break;
                case "SE":
                    nodes.AddRange(Search(objType, call.Structure("I_S_SEARCH_PARAMS"), call.Table("I_T_SEARCH_ATTR")));
                    break;
                case "PR":
                    Properties(call, objType, p.Text("OBJ_KEY"));
                    break;
                case "FA":
                case "RO":
                    if (!FolderNodes(session, view, objType, expand, nodes)) { Fail(call, "Folder &1 does not exist", expand); return; }
                    break;
                case "FO":
                    InfoAreaNodes(objType, expand, nodes);
                    break;
                default:
                    Fail(call, "View &1 is not supported", view);
                    return;
            }
            call.Set("E_SUBRC", 0);
        }

        internal static List<Row> History(Session session)
        {
            lock (msLock)
            {
                var list = Store.Get(cHistory, session.User) as List<Row>;
                if (list == null) Store.Put(cHistory, session.User, list = new List<Row>());
                return list;
            }
        }

        private static IEnumerable<Row> Search(string objType, Row search, List<Row> attrs)
        {
            string text = search.Text("SEARCH_STRING").Trim();
            bool inKey = search.Text("SEARCH_IN_KEY") == "X", inText = search.Text("SEARCH_IN_TEXT") == "X";
            if (!inKey && !inText) inKey = inText = true;
            Regex pattern = text.IndexOfAny(new[] { '*', '+' }) >= 0
                ? new Regex("^" + Regex.Escape(text).Replace("\\*", ".*").Replace("\\+", ".") + "$", RegexOptions.IgnoreCase)
                : new Regex(Regex.Escape(text), RegexOptions.IgnoreCase);
            int n = 0;
            foreach (var o in Objects(objType).OrderBy(o => o.Value.Text("TECHNAME")))
            {
                Row obj = o.Value;
                if (!(inKey && pattern.IsMatch(obj.Text("TECHNAME")) || inText && pattern.IsMatch(obj.Text("TEXT")))) continue;
                if (!attrs.All(a => AttributeMatches(obj, a))) continue;
                yield return ObjectNode("S" + (++n).ToString("D6"), "", "", objType, o.Key, obj);
            }
        }

        private static bool AttributeMatches(Row obj, Row attr)
        {
            string value = attr.Text("VALUE").Trim();
            switch (attr.Text("SEARCH_ATR"))
            {
                case "DATEFROM": return string.CompareOrdinal(obj.Text("LAST_CHANGED"), value) >= 0;
                case "DATETO": return string.CompareOrdinal(obj.Text("LAST_CHANGED"), value) <= 0;
                default: return value == "" || string.Equals(obj.Text(attr.Text("SEARCH_ATR")), value, StringComparison.OrdinalIgnoreCase);
            }
        }

        private static void Properties(RfcCall call, string objType, string key)
        {
            Row obj = FindObject(objType, key);
            if (obj == null) return;
            List<Row> props = call.Table("E_T_NODE_PROPERTIES");
            foreach (XElement a in Seed.Elements("property"))
            {
                string value = obj.Text((string)a.Attribute("ID"));
                if (value != "") props.Add(new Row { ["PROP_KEY"] = (string)a.Attribute("ID"), ["PROP_NAME"] = (string)a.Attribute("TEXT"), ["PROP_VALUE"] = value });
            }
        }

        /// <summary>The folder tree of a view: the user's favourites, or the roles (shared).</summary>
        internal static List<Row> Folders(Session session, string view)
        {
            EnsureSeeded();
            lock (msLock)
            {
                string key = view == "FA" ? "FA:" + session.User : "RO";
                var list = Store.Get(cFolders, key) as List<Row>;
                if (list == null) Store.Put(cFolders, key, list = new List<Row>());
                return list;
            }
        }

        /// <summary>The types a folder view lists for an object type: its objtype SUBTYPES, else the type itself.</summary>
        private static string[] Family(string objType)
        {
            XElement t = Seed.Elements("objtype").FirstOrDefault(e => (string)e.Attribute("TYPE") == objType);
            string subTypes = t == null ? null : (string)t.Attribute("SUBTYPES");
            return subTypes == null ? new[] { objType } : subTypes.Split(' ');
        }

        internal static string Root(string view) { return view == "FA" ? cFavoritesRoot : cRolesRoot; }

        internal static bool HasRole(Session session, Row role)
        {
            string users = role.Text("USERS");
            return users == "" || users.Split(' ').Contains(session.User, StringComparer.OrdinalIgnoreCase);
        }

        private static IEnumerable<Row> Children(Session session, string view, List<Row> folders, string parent)
        {
            string stored = parent == Root(view) ? "" : parent;
            return folders.Where(f => f.Text("PARENT") == stored && (view != "RO" || stored != "" || HasRole(session, f)));
        }

        private static bool FolderNodes(Session session, string view, string objType, string expand, List<Row> nodes)
        {
            List<Row> folders = Folders(session, view);
            string root = Root(view);
            lock (msLock)
            {
                string id = expand == "" ? root : expand;
                if (id == root) nodes.Add(FolderNode(root, "", view == "FA" ? "Favorites" : "Roles"));
                else
                {
                    Row folder = folders.FirstOrDefault(f => f.Text("ID") == id && f.Text("FOLDER") == "X");
                    if (folder == null) return false;
                    nodes.Add(FolderNode(id, folder.Text("PARENT") == "" ? root : folder.Text("PARENT"), folder.Text("TEXT")));
                }
                foreach (Row f in Children(session, view, folders, id))
                {
                    if (f.Text("FOLDER") == "X") nodes.Add(FolderNode(f.Text("ID"), id, f.Text("TEXT")));
                    else if (Family(objType).Contains(f.Text("TYPE")))
                    {
                        Row obj = FindObject(f.Text("TYPE"), f.Text("KEY"));
                        if (obj != null) nodes.Add(ObjectNode(f.Text("ID"), id, id, f.Text("TYPE"), f.Text("KEY"), obj));
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// InfoAreas (A:id), their InfoProviders (P:id) and the objects on each InfoProvider. Asked for InfoProviders
        /// (IPRO), an InfoProvider is the object itself, picked where it stands, not a folder holding it.
        /// </summary>
        private static void InfoAreaNodes(string objType, string expand, List<Row> nodes)
        {
            string area = expand.StartsWith("A:") ? expand.Substring(2) : expand == "" ? "" : null;
            if (area != null)
            {
                foreach (XElement a in Seed.Elements("infoarea").Where(a => ((string)a.Attribute("PARENT") ?? "") == area))
                    nodes.Add(FolderNode("A:" + (string)a.Attribute("ID"), expand, (string)a.Attribute("TEXT"), "AREA"));
                foreach (XElement p in Seed.Elements("infoprovider").Where(p => (string)p.Attribute("AREA") == area && area != ""))
                {
                    string id = (string)p.Attribute("ID");
                    Row provider = objType == "IPRO" ? FindObject(objType, id) : null;
                    nodes.Add(provider != null ? ObjectNode("P:" + id, expand, "", objType, id, provider)
                                               : FolderNode("P:" + id, expand, (string)p.Attribute("TEXT"), "IPRO"));
                }
            }
            else if (expand.StartsWith("P:"))
            {
                int n = 0;
                foreach (string type in Family(objType))
                    foreach (var o in Objects(type).Where(o => o.Value.Text("INFOPROV") == expand.Substring(2)).OrderBy(o => o.Value.Text("TECHNAME")))
                        nodes.Add(ObjectNode("O" + (++n).ToString("D6"), expand, "", type, o.Key, o.Value));
            }
        }

        // ---- RSOBJS_CHECK ----

        internal static bool TechNameOk(string name)
        {
            return Regex.IsMatch(name ?? "", "^[A-Za-z][A-Za-z0-9_]{0,29}$");
        }

        /// <summary>RSOBJS_CHECK: may the object be saved under this technical name; does it exist already.</summary>
        public static void Check(Session session, RfcCall call)
        {
            Row p = call.Structure("I_S_PARAMS");
            string objType = p.Text("OBJ_TYPE"), key = p.Text("OBJ_KEY"), techName = p.Text("OBJ_TECHNAME").Trim();
            bool nameOk = techName == "" ? key != "" : TechNameOk(techName);
            bool exists = FindObject(objType, key) != null
                          || techName != "" && Objects(objType).Any(o => string.Equals(o.Value.Text("TECHNAME"), techName, StringComparison.OrdinalIgnoreCase));
            Row result = call.Structure("E_S_CHECK_RESULT");
            result["TECHNAME_OK"] = nameOk ? "X" : "";
            result["OBJ_EXISTS"] = exists ? "X" : "";
            // AUTHORIZED is always X and LOCKED and LOCKUSER always empty here, because this stub
            // makes no authorization or lock check; the server it stands in for reports the
            // outcome of those checks in these fields.
            result["AUTHORIZED"] = "X";
            result["LOCKED"] = "";
            result["LOCKUSER"] = "";
            result["OVERALL_OK"] = nameOk ? "X" : "";
            call.Table("E_T_WHERE_USED_LIST");
            if (!nameOk) Fail(call, "&1 is not a valid technical name", techName);
            else call.Set("E_SUBRC", 0);
        }

        // ---- RSOBJS_DELETE ----

        /// <summary>The views that use a query, as where-used rows.</summary>
        internal static List<Row> WhereUsed(string objType, string key)
        {
            var used = new List<Row>();
            if (objType != "QU") return used;
            foreach (var v in Objects("VWQV").Where(v => v.Value.Text("QUERY") == key))
                used.Add(new Row { ["OBJ_TYPE"] = "VWQV", ["OBJ_KEY"] = v.Key, ["OBJ_TEXT"] = v.Value.Text("TEXT") });
            return used;
        }

        /// <summary>RSOBJS_DELETE: deletes an object (with its history and folder entries) unless it is used; CHECK_ONLY only checks.</summary>
        public static void Delete(Session session, RfcCall call)
        {
            Row p = call.Structure("I_S_PARAMS"), options = call.Structure("I_DELETE_OPTIONS");
            string objType = p.Text("OBJ_TYPE"), key = p.Text("OBJ_KEY");
            Row obj = FindObject(objType, key);
            List<Row> used = obj == null ? new List<Row>() : WhereUsed(objType, key);
            call.Table("E_T_WHERE_USED_LIST").AddRange(used);
            Row result = call.Structure("E_S_CHECK_RESULT");
            result["OBJ_EXISTS"] = obj != null ? "X" : "";
            // As in Check, AUTHORIZED and TECHNAME_OK are fixed at X and LOCKED and LOCKUSER left
            // empty, so a delete in this stub is never refused for lack of authorization or
            // because another user holds a lock.
            result["AUTHORIZED"] = "X";
            result["TECHNAME_OK"] = "X";
            result["LOCKED"] = "";
            result["LOCKUSER"] = "";
            bool ok = obj != null && (used.Count == 0 || options.Text("DELETE_IF_USED") == "X");
            result["OVERALL_OK"] = ok ? "X" : "";
            if (obj == null) { Fail(call, "Object &1 does not exist", key); return; }
            if (!ok) { Fail(call, "&1 is used by other objects", obj.Text("TECHNAME")); return; }
            if (options.Text("CHECK_ONLY") != "X") RemoveObject(objType, key);
            call.Set("E_SUBRC", 0);
        }

        /// <summary>Removes an object with its history and folder entries.</summary>
        internal static void RemoveObject(string objType, string key)
        {
            Store.Remove(StoreKind(objType), key);
            lock (msLock)
                foreach (string k in Store.Keys(cHistory).Select(k => cHistory + "|" + k).Concat(Store.Keys(cFolders).Select(k => cFolders + "|" + k)))
                {
                    var list = Store.Get(k.Split('|')[0], k.Split('|')[1]) as List<Row>;
                    if (list != null) list.RemoveAll(r => r.Text("TYPE") == objType && r.Text("KEY") == key);
                }
        }

        // ---- RSOBJS_ALTER_NODE_REFS ----

        /// <summary>
        /// RSOBJS_ALTER_NODE_REFS: ACTION C (create), D (delete), R (rename) of a history entry (view HI) or of a
        /// folder or an object entry in the favourites (FA) or roles (RO); ROLE_KEY is the folder.
        /// </summary>
        public static void AlterNodeRefs(Session session, RfcCall call)
        {
            Row p = call.Structure("I_S_PARAMS");
            string action = p.Text("ACTION"), view = p.Text("OBJ_VIEW"), objType = p.Text("OBJ_TYPE"), key = p.Text("OBJ_KEY");
            string folderKey = p.Text("ROLE_KEY"), text = p.Text("OBJ_TEXT").Trim();
            if (folderKey == "" && view != "HI") folderKey = Root(view);
            bool isFolder = p.Text("IS_FOLDER") == "X";
            Row result = call.Structure("E_S_CHECK_RESULT");
            result["OBJ_EXISTS"] = "X";
            result["AUTHORIZED"] = "X";
            result["TECHNAME_OK"] = "X";
            call.Table("E_T_WHERE_USED_LIST");
            call.Structure("E_S_NEW_NODE");
            if (view == "HI")
            {
                List<Row> history = History(session);
                lock (msLock)
                {
                    history.RemoveAll(h => h.Text("TYPE") == objType && h.Text("KEY") == key);
                    if (action == "C")
                    {
                        if (FindObject(objType, key) == null) { Fail(call, "Object &1 does not exist", key); return; }
                        history.Insert(0, new Row { ["TYPE"] = objType, ["KEY"] = key, ["TIME"] = Now() });
                    }
                }
                result["OVERALL_OK"] = "X";
                call.Set("E_SUBRC", 0);
                return;
            }
            if (view != "FA" && view != "RO") { Fail(call, "View &1 has no folders", view); return; }
            List<Row> folders = Folders(session, view);
            string root = Root(view);
            lock (msLock)
            {
                string parent = folderKey == root ? "" : folderKey;
                bool folderFound = folderKey == root || folders.Any(f => f.Text("ID") == folderKey && f.Text("FOLDER") == "X");
                if (!folderFound) { Fail(call, "Folder &1 does not exist", folderKey); return; }
                if (action == "C")
                {
                    if (view == "RO" && parent == "") { Fail(call, "Entries can only be added to a role"); return; }
                    Row node;
                    if (isFolder)
                    {
                        if (text == "") { Fail(call, "Enter a folder name"); return; }
                        node = new Row { ["ID"] = NewId("F"), ["PARENT"] = parent, ["FOLDER"] = "X", ["TEXT"] = text };
                        folders.Add(node);
                        CopyTo(call.Structure("E_S_NEW_NODE"), FolderNode(node.Text("ID"), folderKey, text));
                    }
                    else
                    {
                        Row obj = FindObject(objType, key);
                        if (obj == null) { Fail(call, "Object &1 does not exist", key); return; }
                        node = new Row { ["ID"] = NewId("E"), ["PARENT"] = parent, ["TYPE"] = objType, ["KEY"] = key };
                        folders.Add(node);
                        CopyTo(call.Structure("E_S_NEW_NODE"), ObjectNode(node.Text("ID"), folderKey, folderKey, objType, key, obj));
                    }
                }
                else if (action == "R")
                {
                    Row folder = folders.FirstOrDefault(f => f.Text("ID") == folderKey);
                    if (folder == null || text == "") { Fail(call, "Folder &1 cannot be renamed", folderKey); return; }
                    folder["TEXT"] = text;
                }
                else if (action == "D")
                {
                    if (isFolder)
                    {
                        if (parent == "" || view == "RO" && folders.First(f => f.Text("ID") == folderKey).Text("PARENT") == "")
                        { Fail(call, "Folder &1 cannot be deleted", folderKey); return; }
                        RemoveTree(folders, folderKey);
                    }
                    else if (folders.RemoveAll(f => f.Text("PARENT") == parent && f.Text("FOLDER") != "X" && f.Text("KEY") == key) == 0)
                    { Fail(call, "Object &1 is not in this folder", key); return; }
                }
                else { Fail(call, "Action &1 is not supported", action); return; }
            }
            result["OVERALL_OK"] = "X";
            call.Set("E_SUBRC", 0);
        }

        internal static void RemoveTree(List<Row> folders, string id)
        {
            foreach (Row child in folders.Where(f => f.Text("PARENT") == id).ToList()) RemoveTree(folders, child.Text("ID"));
            folders.RemoveAll(f => f.Text("ID") == id);
        }

        private static void CopyTo(Row target, Row source)
        {
            foreach (var kv in source) target[kv.Key] = kv.Value;
        }
    }
}
