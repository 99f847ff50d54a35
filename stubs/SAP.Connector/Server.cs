// Stand-in for the connector library SAP.Connector (not the real library): hands calls to the in-process
// server stand-in (stubs/DataWarehouseServer) and marshals typed values to its plain rows and back.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using DataWarehouseServer;
using Srv = DataWarehouseServer.Server;

namespace SAP.Connector
{
    internal static class Server
    {
        internal static int Logon(Destination d)
        {
            try
            {
                return Srv.Logon(d.Client == 0 ? "" : d.Client.ToString("000"), d.Username, d.Password, d.Language, d.MySAP_SSO2);
            }
            catch (LogonError ex) { throw new RfcCommunicationException(ex.Message); }
        }

        internal static void Logoff(int handle) { Srv.Logoff(handle); }
        internal static bool IsSessionOpen(int handle) { return Srv.IsOpen(handle); }
        internal static string SessionInfo(int handle, string key) { return Srv.SessionInfo(handle, key); }

        internal static object[] Invoke(Connection connection, MethodInfo method, object[] args)
        {
            var rfcMethod = (RfcMethodAttribute)Attribute.GetCustomAttribute(method, typeof(RfcMethodAttribute));
            ParameterInfo[] pars = method.GetParameters();
            var attrs = new RfcParameterAttribute[pars.Length];
            var call = new RfcCall(rfcMethod.AbapName.ToUpperInvariant());
            int next = 0, sent = 0;
            for (int i = 0; i < pars.Length; i++)
            {
                attrs[i] = (RfcParameterAttribute)Attribute.GetCustomAttribute(pars[i], typeof(RfcParameterAttribute));
                if (attrs[i] == null || attrs[i].Direction == RFCINOUT.OUT) continue;
                object value = next < args.Length ? args[next] : null;
                next++;
                call.Set(attrs[i].AbapName, ToPlain(value, ref sent));
            }
            // The byte counts here add up the text length of each value (a byte array counts its
            // bytes), not the size of the data the real connector sends and receives over RFC.
            connection.Performance.BytesSent += sent;
            try
            {
                Srv.Call(connection.RfcHandle, call);
            }
            catch (AbapError ex) { throw new RfcAbapException(ex.Code, ex.Message); }
            catch (LogonError ex) { throw new RfcCommunicationException(ex.Message); }
            catch (SystemError ex) { throw new RfcSystemException(ex.Message); }

            var results = new List<object>();
            int received = 0;
            foreach (RFCINOUT dir in new[] { RFCINOUT.OUT, RFCINOUT.INOUT })
            {
                int argIndex = 0;
                for (int i = 0; i < pars.Length; i++)
                {
                    if (attrs[i] == null) continue;
                    object original = null;
                    if (attrs[i].Direction != RFCINOUT.OUT) { original = argIndex < args.Length ? args[argIndex] : null; argIndex++; }
                    if (attrs[i].Direction != dir) continue;
                    Type type = pars[i].ParameterType;
                    if (type.IsByRef) type = type.GetElementType();
                    object plain;
                    call.Parameters.TryGetValue(attrs[i].AbapName, out plain);
                    results.Add(FromPlain(plain, type, original, ref received));
                }
            }
            connection.Performance.BytesReceived += received;
            return results.ToArray();
        }

        private static object ToPlain(object value, ref int size)
        {
            var table = value as SAPTable;
            if (table != null)
            {
                var rows = new List<Row>();
                foreach (SAPStructure s in table) rows.Add((Row)ToPlain(s, ref size));
                return rows;
            }
            var structure = value as SAPStructure;
            if (structure != null)
            {
                var row = new Row();
                SAPField[] fields = SAPStructure.GetSAPFieldsSchema(structure.GetType());
                for (int i = 0; i < fields.Length; i++) row[fields[i].AbapName] = ToPlain(structure[i], ref size);
                return row;
            }
            if (value != null) size += value is byte[] ? ((byte[])value).Length : value.ToString().Length;
            return value;
        }

        private static object FromPlain(object plain, Type type, object original, ref int size)
        {
            if (typeof(SAPTable).IsAssignableFrom(type))
            {
                var table = (SAPTable)(original ?? Activator.CreateInstance(type));
                var rows = plain as IList;
                table.Clear();
                if (rows != null)
                    foreach (object r in rows) table.Add(FromPlain(r, table.GetElementType(), null, ref size));
                return table;
            }
            if (typeof(SAPStructure).IsAssignableFrom(type))
            {
                var structure = (SAPStructure)Activator.CreateInstance(type);
                var row = plain as IDictionary<string, object>;
                if (row != null)
                {
                    SAPField[] fields = SAPStructure.GetSAPFieldsSchema(type);
                    for (int i = 0; i < fields.Length; i++)
                    {
                        object v;
                        if (row.TryGetValue(fields[i].AbapName, out v)) structure[i] = FromPlain(v, fields[i].FieldType, null, ref size);
                        else if (fields[i].FieldType == typeof(string)) structure[i] = "";
                    }
                }
                return structure;
            }
            if (plain == null) return type == typeof(string) ? "" : (type.IsValueType ? Activator.CreateInstance(type) : null);
            size += plain is byte[] ? ((byte[])plain).Length : plain.ToString().Length;
            return SAPStructure.ConvertTo(plain, type);
        }
    }
}
