// Stand-in for the remote data-warehouse server (not the real server): the frontend check.
using System;
using System.Collections.Generic;

namespace DataWarehouseServer
{
    public static class FrontendFunctions
    {
        public const string StoreKind = "FRONTEND_CHECK";

        /// <summary>RSFEC_DATA_WRITE: keeps the rows of I_T_DATA per host (store kind FRONTEND_CHECK); no rows give E_SUBRC 4.</summary>
        public static void DataWrite(Session session, RfcCall call)
        {
            List<Row> rows = call.Table("I_T_DATA");
            if (rows.Count == 0)
            {
                call.Set("E_SUBRC", 4);
                return;
            }
            var byHost = new Dictionary<string, List<Row>>(StringComparer.OrdinalIgnoreCase);
            foreach (Row row in rows)
            {
                List<Row> list;
                if (!byHost.TryGetValue(row.Text("HOSTNAME"), out list)) byHost[row.Text("HOSTNAME")] = list = new List<Row>();
                list.Add(row);
            }
            foreach (var kv in byHost) Store.Put(StoreKind, kv.Key, kv.Value);
            call.Set("E_SUBRC", 0);
        }
    }
}
