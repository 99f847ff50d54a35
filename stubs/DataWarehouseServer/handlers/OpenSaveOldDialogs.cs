// Stand-in for the remote data-warehouse server (not the real server): the older open/save dialogs' calls
// RZX2_OPEN_OBJECTS_GET, RZX2_NODE_MANIPULATION, RZX2_OBJECT_SAVE_CHECK, RZX2_OBJECT_DELETE and RZX2_TREE_DELETE_RFC,
// answered from the same objects, history, favourites and roles as the RSOBJS_* calls (OpenSaveFunctions).
// A folder is named by its role (30 characters) and node (10): the favourites role is SAP_BW__FAVORITES_<user>,
// node 0000000001 is the top of a role.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using O = DataWarehouseServer.OpenSaveFunctions;

namespace DataWarehouseServer
{
    /// <summary>
    /// Registers five handlers when the module loads. Each handler turns one of the older dialogs'
    /// calls into reads and writes on the OpenSaveFunctions store (O), and the older type codes DP
    /// and VW become VWQV through NewType. A folder is addressed by its role padded to 30
    /// characters plus its node. Folder resolves that pair to the favourites or roles view and a
    /// folder id: the top node stands for the favourites root or for the role's own folder, and the
    /// favourites root is stored as the empty parent. AddTree walks the folder list recursively and
    /// adds subfolders, plus the entries of the requested type whose object still exists. Changes
    /// to a folder list happen under O.msLock. A failed parameter row sets E_SUBRC 4 and returns,
    /// and the changes made for earlier rows stay in place.
    /// </summary>
    public static class OpenSaveOldDialogs
    {
        private const string cFavoritesRole = "SAP_BW__FAVORITES_";
        private const string cTopNode = "0000000001";

        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Functions.Register("RZX2_OPEN_OBJECTS_GET", OpenObjectsGet);
            Functions.Register("RZX2_NODE_MANIPULATION", NodeManipulation);
            Functions.Register("RZX2_OBJECT_SAVE_CHECK", ObjectSaveCheck);
            Functions.Register("RZX2_OBJECT_DELETE", ObjectDelete);
            Functions.Register("RZX2_TREE_DELETE_RFC", TreeDelete);
        }

        /// <summary>The object type of the object services for an older type code (DP and VW are query views).</summary>
        private static string NewType(string oldType)
        {
            return oldType == "DP" || oldType == "VW" ? "VWQV" : oldType;
        }

        private static Row First(RfcCall call, string table)
        {
            List<Row> rows = call.Table(table);
            return rows.Count > 0 ? rows[0] : new Row();
        }

        /// <summary>The stored object of this type whose key or technical name is given.</summary>
        private static KeyValuePair<string, Row> Find(string type, string id)
        {
            Row obj = O.FindObject(type, id);
            if (obj != null) return new KeyValuePair<string, Row>(id, obj);
            return O.Objects(type).FirstOrDefault(o => id != "" && string.Equals(o.Value.Text("TECHNAME"), id, StringComparison.OrdinalIgnoreCase));
        }

        private static string Uid(string role, string node) { return role.PadRight(30) + node; }

        /// <summary>The view (FA or RO) and folder id of a role and node; null when there is no such folder.</summary>
        private static string[] Folder(Session session, string role, string node)
        {
            role = role.Trim();
            node = node.Trim();
            string view = role == cFavoritesRole + session.User ? "FA" : "RO";
            List<Row> folders = O.Folders(session, view);
            string id = node == cTopNode ? (view == "FA" ? O.Root("FA") : role) : node;
            if (id == O.Root("FA") && view == "FA") return new[] { view, id };
            Row folder = folders.FirstOrDefault(f => f.Text("ID") == id && f.Text("FOLDER") == "X");
            if (folder == null || view == "RO" && !RoleOf(folders, folder).Equals(role)) return null;
            return new[] { view, id };
        }

        private static string RoleOf(List<Row> folders, Row folder)
        {
            while (folder.Text("PARENT") != "") folder = folders.First(f => f.Text("ID") == folder.Text("PARENT"));
            return folder.Text("ID");
        }

        private static Row FolderRow(string uid, string parent, string text)
        {
            return new Row { ["NODEID"] = uid, ["PARENTID"] = parent, ["OBJUID"] = uid, ["OBJTYPE"] = "FO", ["OBJTEXT"] = text, ["ISFOLDER"] = "X", ["EXPANDER"] = "X" };
        }

        private static Row ObjectRow(string nodeId, string parent, string oldType, string key, Row obj, string folderUid)
        {
            Row n = O.ObjectNode(nodeId, parent, folderUid, oldType, key, obj);
            return new Row
            {
                ["NODEID"] = nodeId, ["PARENTID"] = parent, ["OBJUID"] = key, ["OBJTYPE"] = oldType, ["OBJTEXT"] = n.Text("OBJ_TEXT"),
                ["OBJTECHNAME"] = n.Text("OBJ_TECHNAME"), ["ISFOLDER"] = "", ["ATTRIBKEY"] = n.Text("ATTRIB_KEY"), ["ATTRIBTEXT"] = n.Text("ATTRIB_TEXT"),
                ["TMSTMP_MOD"] = obj.Text("LAST_CHANGED"), ["USER_MOD"] = obj.Text("LAST_CHANGED_BY"), ["QUERY_ROLE_ID"] = folderUid,
            };
        }

        /// <summary>A folder of the favourites or a role with its subfolders and the entries of the type, below parent.</summary>
        private static void AddTree(List<Row> nodes, List<Row> folders, string role, string id, string uid, string parent, string text, string oldType)
        {
            nodes.Add(FolderRow(uid, parent, text));
            string stored = id == O.Root("FA") ? "" : id;
            foreach (Row f in folders.Where(f => f.Text("PARENT") == stored).ToList())
            {
                if (f.Text("FOLDER") == "X") AddTree(nodes, folders, role, f.Text("ID"), Uid(role, f.Text("ID")), uid, f.Text("TEXT"), oldType);
                else if (f.Text("TYPE") == NewType(oldType))
                {
                    Row obj = O.FindObject(f.Text("TYPE"), f.Text("KEY"));
                    if (obj != null) nodes.Add(ObjectRow(f.Text("ID"), uid, oldType, f.Text("KEY"), obj, uid));
                }
            }
        }

        /// <summary>
        /// RZX2_OPEN_OBJECTS_GET: OBJVIEW 01 history, 02 favourites, 03 search, 04 roles, 05 properties of OBJID
        /// (into C_T_PROPS), 06 InfoAreas; folders and their entries as one tree.
        /// </summary>
        public static void OpenObjectsGet(Session session, RfcCall call)
        {
            Row p = First(call, "I_T_PARAMS");
            string oldType = p.Text("OBJTYPE"), type = NewType(oldType);
            List<Row> nodes = call.Table("E_T_NODES");
            nodes.Clear();
            call.Table("E_T_PARAMS");
            int n = 0;
            switch (p.Text("OBJVIEW"))
            {
                case "01":
                    foreach (Row h in O.History(session).Where(h => h.Text("TYPE") == type).ToList())
                    {
                        Row obj = O.FindObject(type, h.Text("KEY"));
                        if (obj != null) nodes.Add(ObjectRow("H" + (++n).ToString("D6"), "", oldType, h.Text("KEY"), obj, ""));
                    }
                    break;
                case "02":
                    lock (O.msLock)
                    {
                        string role = cFavoritesRole + session.User;
                        AddTree(nodes, O.Folders(session, "FA"), role, O.Root("FA"), Uid(role, cTopNode), "", "Favorites", oldType);
                        nodes[0]["EXPANDED"] = "X";
                    }
                    break;
                case "03":
                    string text = p.Text("SEARCH_STRING").Trim().Replace("*", "");
                    bool inKey = p.Text("SEARCH_IN_KEY") == "X", inText = p.Text("SEARCH_IN_TEXT") == "X" || !inKey;
                    foreach (var o in O.Objects(type).OrderBy(o => o.Value.Text("TECHNAME")))
                        if (inKey && o.Value.Text("TECHNAME").IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0
                            || inText && o.Value.Text("TEXT").IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0)
                            nodes.Add(ObjectRow("S" + (++n).ToString("D6"), "", oldType, o.Key, o.Value, ""));
                    break;
                case "04":
                    lock (O.msLock)
                    {
                        List<Row> roles = O.Folders(session, "RO");
                        foreach (Row r in roles.Where(r => r.Text("PARENT") == "" && O.HasRole(session, r)).ToList())
                            AddTree(nodes, roles, r.Text("ID"), r.Text("ID"), Uid(r.Text("ID"), cTopNode), "", r.Text("TEXT"), oldType);
                    }
                    break;
                case "05":
                    var found = Find(type, p.Text("OBJID"));
                    if (found.Value != null)
                        foreach (XElement a in O.Seed.Elements("property"))
                            call.Table("C_T_PROPS").Add(new Row { ["OBJID"] = found.Key, ["OBJTYPE"] = oldType, ["PROPNAME"] = (string)a.Attribute("ID"), ["PROPTEXT"] = (string)a.Attribute("TEXT"), ["PROPVALTEXT"] = found.Value.Text((string)a.Attribute("ID")) });
                    break;
                case "06":
                    foreach (XElement a in O.Seed.Elements("infoarea"))
                        nodes.Add(FolderRow("A:" + (string)a.Attribute("ID"), ((string)a.Attribute("PARENT") ?? "") == "" ? "" : "A:" + (string)a.Attribute("PARENT"), (string)a.Attribute("TEXT")));
                    foreach (XElement pr in O.Seed.Elements("infoprovider"))
                    {
                        string prov = "P:" + (string)pr.Attribute("ID");
                        nodes.Add(FolderRow(prov, "A:" + (string)pr.Attribute("AREA"), (string)pr.Attribute("TEXT")));
                        foreach (var o in O.Objects(type).Where(o => o.Value.Text("INFOPROV") == (string)pr.Attribute("ID")))
                            nodes.Add(ObjectRow("O" + (++n).ToString("D6"), prov, oldType, o.Key, o.Value, ""));
                    }
                    break;
                default:
                    call.Set("E_SUBRC", 4);
                    return;
            }
            call.Set("E_SUBRC", 0);
        }

        /// <summary>
        /// RZX2_NODE_MANIPULATION: MODE F creates folder TEXT in ROLE/NODE (E_T_TREENODES: the parent, then the new
        /// folder), S stores the object SAP_GUID there, D deletes the folder, C hands out the object's address.
        /// </summary>
        public static void NodeManipulation(Session session, RfcCall call)
        {
            List<Row> treeNodes = call.Table("E_T_TREENODES");
            List<Row> export = call.Table("E_T_PARAMS");
            foreach (Row p in call.Table("I_T_PARAMS").ToList())
            {
                if (p.Text("MODE") == "C") { export.Add(new Row { ["SAP_GUID"] = p.Text("SAP_GUID"), ["URL"] = "" }); continue; }
                string[] folder = Folder(session, p.Text("ROLE"), p.Text("NODE"));
                if (folder == null) { call.Set("E_SUBRC", 4); return; }
                List<Row> folders = O.Folders(session, folder[0]);
                string role = p.Text("ROLE").Trim(), stored = folder[1] == O.Root("FA") ? "" : folder[1];
                lock (O.msLock)
                    switch (p.Text("MODE"))
                    {
                        case "F":
                            if (p.Text("TEXT").Trim() == "") { call.Set("E_SUBRC", 4); return; }
                            string id = O.NewId("F");
                            folders.Add(new Row { ["ID"] = id, ["PARENT"] = stored, ["FOLDER"] = "X", ["TEXT"] = p.Text("TEXT").Trim() });
                            string parentUid = Uid(role, p.Text("NODE").Trim());
                            treeNodes.Add(FolderRow(parentUid, "", ""));
                            treeNodes.Add(FolderRow(Uid(role, id), parentUid, p.Text("TEXT").Trim()));
                            break;
                        case "S":
                            string kind = new[] { "QU", "VWQV", "WB" }.FirstOrDefault(t => Find(t, p.Text("SAP_GUID")).Value != null);
                            if (kind == null) { call.Set("E_SUBRC", 4); return; }
                            folders.Add(new Row { ["ID"] = O.NewId("E"), ["PARENT"] = stored, ["TYPE"] = kind, ["KEY"] = Find(kind, p.Text("SAP_GUID")).Key });
                            break;
                        case "D":
                            if (p.Text("NODE").Trim() == cTopNode) { call.Set("E_SUBRC", 4); return; }
                            O.RemoveTree(folders, folder[1]);
                            break;
                        default:
                            call.Set("E_SUBRC", 4);
                            return;
                    }
            }
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RZX2_OBJECT_SAVE_CHECK: 0 may be saved, 20 exists already, 4 invalid technical name.</summary>
        public static void ObjectSaveCheck(Session session, RfcCall call)
        {
            Row p = First(call, "I_T_PARAMS");
            string techName = p.Text("OBJID").Trim();
            call.Table("E_T_PARAMS");
            if (techName == "" ? p.Text("OBJTEXT").Trim() == "" : !O.TechNameOk(techName)) call.Set("E_SUBRC", 4);
            else call.Set("E_SUBRC", techName != "" && Find(NewType(p.Text("OBJTYPE")), techName).Value != null ? 20 : 0);
        }

        /// <summary>RZX2_OBJECT_DELETE: deletes the object unless it is used (E_SUBRC 100 with E_T_USEDBY).</summary>
        public static void ObjectDelete(Session session, RfcCall call)
        {
            Row p = First(call, "I_T_PARAMS");
            string type = NewType(p.Text("OBJTYPE"));
            var found = Find(type, p.Text("OBJID").Trim());
            call.Table("E_T_PARAMS");
            List<Row> usedBy = call.Table("E_T_USEDBY");
            if (found.Value == null) { call.Set("E_SUBRC", 4); return; }
            foreach (Row u in O.WhereUsed(type, found.Key))
                usedBy.Add(new Row { ["OBJID"] = found.Key, ["OBJTYPE"] = p.Text("OBJTYPE"), ["REFOBJID"] = u.Text("OBJ_KEY"), ["REFOBJTYPE"] = "DP", ["REFOBJTEXT"] = u.Text("OBJ_TEXT") });
            if (usedBy.Count > 0) { call.Set("E_SUBRC", 100); return; }
            O.RemoveObject(type, found.Key);
            call.Set("E_SUBRC", 0);
        }

        /// <summary>RZX2_TREE_DELETE_RFC: removes the entry SAP_GUID from the folder ROLE/NODE.</summary>
        public static void TreeDelete(Session session, RfcCall call)
        {
            foreach (Row p in call.Table("I_T_PARAMS").ToList())
            {
                string[] folder = Folder(session, p.Text("ROLE"), p.Text("NODE"));
                if (folder == null) { call.Set("E_SUBRC", 4); return; }
                string stored = folder[1] == O.Root("FA") ? "" : folder[1], guid = p.Text("SAP_GUID").Trim();
                int removed;
                lock (O.msLock)
                    removed = O.Folders(session, folder[0]).RemoveAll(f => f.Text("PARENT") == stored && f.Text("FOLDER") != "X"
                        && (f.Text("KEY") == guid || string.Equals((O.FindObject(f.Text("TYPE"), f.Text("KEY")) ?? new Row()).Text("TECHNAME"), guid, StringComparison.OrdinalIgnoreCase)));
                if (removed == 0) { call.Set("E_SUBRC", 4); return; }
            }
            call.Set("E_SUBRC", 0);
        }
    }
}
