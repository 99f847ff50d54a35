// Stand-in for the remote data-warehouse server (not the real server): the workbook commands of RSR_NET_INTERFACE
// (APPLICATION SAVE_NEW_WORKBOOK, SAVE_EXISTING_WORKBOOK, OPEN). A saved workbook goes to the Store as kind WORKBOOK
// (as the open/save services list it); its content is kept as the client sent it, the CLUSTD lines of E_T_MIME.
using System;
using System.Collections.Generic;
using System.Linq;

namespace DataWarehouseServer
{
    public static class WorkbookFunctions
    {
        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Register()
        {
            Action<Session, RfcCall> other = Functions.Find("RSR_NET_INTERFACE");
            Functions.Register("RSR_NET_INTERFACE", (session, call) =>
            {
                var r = new NetRequest(call.Text("I_INPUT"));
                switch (r["APPLICATION"])
                {
                    case "SAVE_NEW_WORKBOOK": Save(session, call, r, r["WORKBOOK_TITLE"]); break;
                    case "SAVE_EXISTING_WORKBOOK":
                        Row old = OpenSaveFunctions.FindObject("WB", r["WORKBOOK_ID"]);
                        Save(session, call, r, old == null ? "" : old.Text("TEXT"));
                        break;
                    case "OPEN":
                        Row wb = OpenSaveFunctions.FindObject("WB", r["WORKBOOK_ID"]);
                        object content = null;
                        if (wb != null) wb.TryGetValue("CONTENT", out content);
                        var lines = content as List<byte[]> ?? new List<byte[]>();
                        call.Set("E_T_MIME", lines.Select(l => new Row { ["CLUSTD"] = l }).ToList());
                        break;
                    default: other(session, call); return;
                }
                call.Set("E_OUTPUT", "");
                call.Set("E_SUBRC", 0);
            });
        }

        private static void Save(Session session, RfcCall call, NetRequest r, string text)
        {
            string id = r["WORKBOOK_ID"];
            if (id == "") throw new AbapError("X_MESSAGE", "No workbook ID");
            Store.Put("WORKBOOK", id, new Row
            {
                ["TECHNAME"] = id, ["TEXT"] = text, ["LAST_CHANGED"] = OpenSaveFunctions.Now(), ["LAST_CHANGED_BY"] = session.User,
                ["CONTENT"] = call.Table("E_T_MIME").Select(l => (byte[])l["CLUSTD"]).ToList(),
            });
        }
    }
}
