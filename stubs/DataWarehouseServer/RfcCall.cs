// Stand-in for the remote data-warehouse server (not the real server): one call in plain data.
using System;
using System.Collections.Generic;

namespace DataWarehouseServer
{
    /// <summary>A row of a table or a structure: field name to value, names case-insensitive.</summary>
    public class Row : Dictionary<string, object>
    {
        public Row() : base(StringComparer.OrdinalIgnoreCase) { }
        public string Text(string field)
        {
            object v;
            return TryGetValue(field, out v) && v != null ? Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture) : "";
        }
    }

    /// <summary>
    /// One function call: scalars are strings, numbers or byte arrays, structures are Rows, tables are lists of Rows.
    /// A handler reads what was sent and sets or fills what goes back.
    /// </summary>
    public class RfcCall
    {
        public readonly string Function;
        public readonly Row Parameters = new Row();

        public RfcCall(string function) { Function = function; }

        public string Text(string name) { return Parameters.Text(name); }

        public void Set(string name, object value) { Parameters[name] = value; }

        public Row Structure(string name)
        {
            object v;
            if (!Parameters.TryGetValue(name, out v) || !(v is Row)) Parameters[name] = v = new Row();
            return (Row)v;
        }

        public List<Row> Table(string name)
        {
            object v;
            if (!Parameters.TryGetValue(name, out v) || !(v is List<Row>)) Parameters[name] = v = new List<Row>();
            return (List<Row>)v;
        }
    }

    /// <summary>An exception raised by the called function by name (e.g. FUNCTION_NOT_EXIST).</summary>
    public class AbapError : Exception
    {
        public readonly string Code;
        public AbapError(string code, string message = null) : base(message ?? code) { Code = code; }
    }

    /// <summary>Logon refused or session gone.</summary>
    public class LogonError : Exception
    {
        public LogonError(string message) : base(message) { }
    }

    /// <summary>A failure of the server itself (e.g. a function that is not there).</summary>
    public class SystemError : Exception
    {
        public SystemError(string message) : base(message) { }
    }
}
