// Stand-in for the remote data-warehouse server (not the real server): what clients saved, kept for this process.
using System;
using System.Collections.Generic;

namespace DataWarehouseServer
{
    /// <summary>Saved objects by kind (e.g. FRONTEND_CHECK, QUERY, WORKBOOK) and key; a later read finds what was written.</summary>
    public static class Store
    {
        private static readonly Dictionary<string, Dictionary<string, object>> msKinds =
            new Dictionary<string, Dictionary<string, object>>(StringComparer.OrdinalIgnoreCase);

        private static Dictionary<string, object> Kind(string kind)
        {
            Dictionary<string, object> objects;
            if (!msKinds.TryGetValue(kind, out objects))
                msKinds[kind] = objects = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            return objects;
        }

        public static void Put(string kind, string key, object value)
        {
            lock (msKinds) Kind(kind)[key] = value;
        }

        public static object Get(string kind, string key)
        {
            lock (msKinds)
            {
                object value;
                return Kind(kind).TryGetValue(key, out value) ? value : null;
            }
        }

        public static bool Remove(string kind, string key)
        {
            lock (msKinds) return Kind(kind).Remove(key);
        }

        public static List<string> Keys(string kind)
        {
            lock (msKinds) return new List<string>(Kind(kind).Keys);
        }
    }
}
