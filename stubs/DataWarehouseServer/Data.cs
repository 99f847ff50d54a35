// Stand-in for the remote data-warehouse server (not the real server): its data files (data/*.xml beside the assembly).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace DataWarehouseServer
{
    /// <summary>
    /// Reads the data files. Each file is a root element holding rows; a row's attributes and child elements
    /// with plain text are its fields. The folder is DataWarehouseServer/ beside this assembly (copied from data/), or DWSERVER_DATA if set.
    /// </summary>
    public static class Data
    {
        private static readonly Dictionary<string, List<Row>> msFiles = new Dictionary<string, List<Row>>(StringComparer.OrdinalIgnoreCase);

        public static string Folder
        {
            get
            {
                string env = Environment.GetEnvironmentVariable("DWSERVER_DATA");
                if (!string.IsNullOrEmpty(env)) return env;
                return Path.Combine(Path.GetDirectoryName(typeof(Data).Assembly.Location), "DataWarehouseServer");
            }
        }

        /// <summary>The rows of data/&lt;name&gt;.xml (empty when the file is missing).</summary>
        public static List<Row> Rows(string name)
        {
            lock (msFiles)
            {
                List<Row> rows;
                if (msFiles.TryGetValue(name, out rows)) return rows;
                rows = new List<Row>();
                string path = Path.Combine(Folder, name + ".xml");
                if (File.Exists(path))
                    foreach (XElement e in XDocument.Load(path).Root.Elements()) rows.Add(ToRow(e));
                msFiles[name] = rows;
                return rows;
            }
        }

        /// <summary>The root element of data/&lt;name&gt;.xml, or null.</summary>
        public static XElement Document(string name)
        {
            string path = Path.Combine(Folder, name + ".xml");
            return File.Exists(path) ? XDocument.Load(path).Root : null;
        }

        private static Row ToRow(XElement e)
        {
            var row = new Row();
            foreach (XAttribute a in e.Attributes()) row[a.Name.LocalName] = Resolve(a.Value);
            foreach (XElement c in e.Elements().Where(c => !c.HasElements)) row[c.Name.LocalName] = Resolve(c.Value);
            return row;
        }

        /// <summary>"{HOST}" in a value stands for this machine's name.</summary>
        public static string Resolve(string value)
        {
            return value.Replace("{HOST}", Environment.MachineName.ToLowerInvariant());
        }

        /// <summary>The system's own data: first row of system.xml.</summary>
        public static Row System
        {
            get { List<Row> rows = Rows("system"); return rows.Count > 0 ? rows[0] : new Row(); }
        }

        public static Row FindUser(string name)
        {
            return Rows("users").FirstOrDefault(r => string.Equals(r.Text("NAME"), name, StringComparison.OrdinalIgnoreCase));
        }
    }
}
