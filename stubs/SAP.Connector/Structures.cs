// Stand-in for the connector library SAP.Connector (not the real library): rows, fields and typed tables.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Reflection;

namespace SAP.Connector
{
    /// <summary>One field of a row type, as its [RfcField] describes it.</summary>
    public class SAPField
    {
        internal PropertyInfo Property;
        public string AbapName { get; internal set; }
        public string FieldName { get; internal set; }
        public RFCTYPE RfcType { get; internal set; }
        public int FieldLength { get; internal set; }
        public int Decimals { get; internal set; }
        public Type FieldType { get { return Property.PropertyType; } }
    }

    /// <summary>Base of the generated row classes; fields are numbered in declaration order.</summary>
    [Serializable]
    public abstract class SAPStructure
    {
        private static readonly Dictionary<Type, SAPField[]> msSchemas = new Dictionary<Type, SAPField[]>();

        public static SAPField[] GetSAPFieldsSchema(Type structureType)
        {
            lock (msSchemas)
            {
                SAPField[] fields;
                if (msSchemas.TryGetValue(structureType, out fields)) return fields;
                var list = new List<SAPField>();
                var props = new List<PropertyInfo>(structureType.GetProperties(BindingFlags.Public | BindingFlags.Instance));
                props.Sort((a, b) => a.MetadataToken.CompareTo(b.MetadataToken));
                foreach (PropertyInfo p in props)
                {
                    var attr = (RfcFieldAttribute)Attribute.GetCustomAttribute(p, typeof(RfcFieldAttribute));
                    if (attr == null || p.GetIndexParameters().Length > 0) continue;
                    list.Add(new SAPField { Property = p, AbapName = attr.AbapName, FieldName = p.Name, RfcType = attr.RfcType, FieldLength = attr.Length, Decimals = attr.Decimals });
                }
                fields = list.ToArray();
                msSchemas[structureType] = fields;
                return fields;
            }
        }

        internal SAPField[] Fields { get { return GetSAPFieldsSchema(GetType()); } }

        public object this[int index]
        {
            get { return Fields[index].Property.GetValue(this, null); }
            set { SAPField f = Fields[index]; f.Property.SetValue(this, ConvertTo(value, f.FieldType), null); }
        }

        public object this[string abapName]
        {
            get { return this[IndexOf(abapName)]; }
            set { this[IndexOf(abapName)] = value; }
        }

        internal int IndexOf(string name)
        {
            SAPField[] fields = Fields;
            for (int i = 0; i < fields.Length; i++)
                if (string.Equals(fields[i].AbapName, name, StringComparison.OrdinalIgnoreCase) || string.Equals(fields[i].FieldName, name, StringComparison.OrdinalIgnoreCase)) return i;
            throw new ArgumentException("No field " + name + " in " + GetType().Name);
        }

        internal static object ConvertTo(object value, Type type)
        {
            if (value == null || value is DBNull) return type.IsValueType ? Activator.CreateInstance(type) : null;
            if (type.IsInstanceOfType(value)) return value;
            if (type == typeof(byte[])) return Convert.FromBase64String(value.ToString());
            if (value is string && ((string)value).Length == 0 && type.IsValueType) return Activator.CreateInstance(type);
            if (type == typeof(string) && value is IFormattable) return ((IFormattable)value).ToString(null, CultureInfo.InvariantCulture);
            return Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>Base of the generated typed tables: a list of rows of one SAPStructure type.</summary>
    [Serializable]
    public abstract class SAPTable : CollectionBase
    {
        public abstract Type GetElementType();
        public abstract object CreateNewRow();

        public int Add(object row) { return List.Add(row); }

        public SAPStructure AddNew()
        {
            var row = (SAPStructure)CreateNewRow();
            List.Add(row);
            return row;
        }

        /// <summary>Sorts the rows by one field; order "D" is descending, anything else ascending.</summary>
        public void SortBy(string fieldName, string order)
        {
            if (Count < 2) return;
            int idx = ((SAPStructure)CreateNewRow()).IndexOf(fieldName);
            var rows = new List<SAPStructure>();
            foreach (SAPStructure r in InnerList) rows.Add(r);
            int sign = string.Equals(order, "D", StringComparison.OrdinalIgnoreCase) ? -1 : 1;
            var keyed = new List<KeyValuePair<int, SAPStructure>>();
            for (int i = 0; i < rows.Count; i++) keyed.Add(new KeyValuePair<int, SAPStructure>(i, rows[i]));
            keyed.Sort((a, b) =>
            {
                int c = Compare(a.Value[idx], b.Value[idx]) * sign;
                return c != 0 ? c : a.Key.CompareTo(b.Key);
            });
            InnerList.Clear();
            foreach (var kv in keyed) InnerList.Add(kv.Value);
        }

        private static int Compare(object a, object b)
        {
            if (a == null) return b == null ? 0 : -1;
            if (b == null) return 1;
            if (a is IComparable && a.GetType() == b.GetType()) return ((IComparable)a).CompareTo(b);
            return string.CompareOrdinal(a.ToString(), b.ToString());
        }

        public DataTable ToADODataTable()
        {
            SAPField[] fields = SAPStructure.GetSAPFieldsSchema(GetElementType());
            var table = new DataTable(GetElementType().Name);
            foreach (SAPField f in fields)
            {
                Type t = f.FieldType;
                table.Columns.Add(f.AbapName, t.IsArray ? typeof(string) : t);
            }
            foreach (SAPStructure row in InnerList)
            {
                var values = new object[fields.Length];
                for (int i = 0; i < fields.Length; i++)
                {
                    object v = row[i];
                    if (v is byte[]) v = Convert.ToBase64String((byte[])v);
                    values[i] = v ?? DBNull.Value;
                }
                table.Rows.Add(values);
            }
            return table;
        }

        /// <summary>Appends one row per data row; columns are matched to fields by ABAP name.</summary>
        public void FromADODataTable(DataTable table)
        {
            SAPField[] fields = SAPStructure.GetSAPFieldsSchema(GetElementType());
            foreach (DataRow dataRow in table.Rows)
            {
                SAPStructure row = AddNew();
                for (int i = 0; i < fields.Length; i++)
                {
                    int col = table.Columns.IndexOf(fields[i].AbapName);
                    if (col >= 0) row[i] = dataRow[col];
                }
            }
        }
    }
}
