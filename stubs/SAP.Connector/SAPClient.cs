// Stand-in for the connector library SAP.Connector (not the real library): base of the generated proxies.
using System;
using System.ComponentModel;
using System.Reflection;

namespace SAP.Connector
{
    /// <summary>
    /// Base of the generated proxies. SAPInvoke finds the proxy method by its [RfcMethod] name, sends the
    /// inputs (IN and INOUT parameters, in signature order) to the server stand-in and returns the outputs:
    /// OUT parameters first, then INOUT parameters, each in signature order.
    /// </summary>
    public class SAPClient : Component
    {
        private Connection mConnection;

        public SAPClient() { }
        public SAPClient(string connectionString) { mConnection = new SAPConnection(connectionString); }
        public SAPClient(IContainer container) { if (container != null) container.Add(this); }

        public Connection Connection
        {
            get { return mConnection; }
            set { mConnection = value; }
        }

        protected object[] SAPInvoke(string methodName, object[] methodParamsIn)
        {
            if (mConnection == null || !mConnection.IsOpen)
                throw new RfcCommunicationException("No open connection for " + methodName);
            MethodInfo method = FindMethod(methodName, methodParamsIn == null ? 0 : methodParamsIn.Length);
            if (method == null)
                throw new RfcSystemException("No proxy method for " + methodName + " in " + GetType().Name);
            return Server.Invoke(mConnection, method, methodParamsIn ?? new object[0]);
        }

        /// <summary>The method with that [RfcMethod] name; of several (overloads), the one that sends inputCount values.</summary>
        private MethodInfo FindMethod(string name, int inputCount)
        {
            MethodInfo found = null;
            foreach (MethodInfo m in GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance))
            {
                var attr = (RfcMethodAttribute)Attribute.GetCustomAttribute(m, typeof(RfcMethodAttribute));
                if (attr == null || !string.Equals(attr.AbapName, name, StringComparison.OrdinalIgnoreCase)) continue;
                int inputs = 0;
                foreach (ParameterInfo p in m.GetParameters())
                {
                    var pa = (RfcParameterAttribute)Attribute.GetCustomAttribute(p, typeof(RfcParameterAttribute));
                    if (pa != null && pa.Direction != RFCINOUT.OUT) inputs++;
                }
                if (inputs == inputCount) return m;
                if (found == null) found = m;
            }
            return found;
        }
    }
}
