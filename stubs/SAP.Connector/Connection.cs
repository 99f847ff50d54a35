// Stand-in for the connector library SAP.Connector (not the real library): logon data and the connection.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Text;

namespace SAP.Connector
{
    /// <summary>Logon data of one connection.</summary>
    public struct Destination
    {
        public string AppServerHost;
        public string MsgServerHost;
        public string SAPSystemName;
        public short SystemNumber;
        public short Client;
        public string Language;
        public string Username;
        public string Password;
        public string MySAP_SSO2;
        public short SAPGui;

        /// <summary>The destination as a connection string of KEY=value pairs separated by blanks.</summary>
        public string ConnectionString
        {
            get
            {
                var sb = new StringBuilder();
                Append(sb, "ASHOST", AppServerHost);
                Append(sb, "MSHOST", MsgServerHost);
                Append(sb, "R3NAME", SAPSystemName);
                Append(sb, "SYSNR", SystemNumber.ToString("00"));
                Append(sb, "CLIENT", Client.ToString("000"));
                Append(sb, "LANG", Language);
                Append(sb, "USER", Username);
                Append(sb, "PASSWD", Password);
                Append(sb, "MYSAPSSO2", MySAP_SSO2);
                if (SAPGui != 0) Append(sb, "GUI", SAPGui.ToString());
                return sb.ToString().Trim();
            }
        }

        private static void Append(StringBuilder sb, string key, string value)
        {
            if (!string.IsNullOrEmpty(value)) sb.Append(key).Append('=').Append(value).Append(' ');
        }

        internal static Destination Parse(string connectionString)
        {
            var d = new Destination();
            foreach (string part in (connectionString ?? "").Split(new[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                int eq = part.IndexOf('=');
                if (eq <= 0) continue;
                string key = part.Substring(0, eq).ToUpperInvariant(), value = part.Substring(eq + 1);
                switch (key)
                {
                    case "ASHOST": d.AppServerHost = value; break;
                    case "MSHOST": d.MsgServerHost = value; break;
                    case "R3NAME": d.SAPSystemName = value; break;
                    case "SYSNR": d.SystemNumber = short.Parse(value); break;
                    case "CLIENT": d.Client = short.Parse(value); break;
                    case "LANG": d.Language = value; break;
                    case "USER": d.Username = value; break;
                    case "PASSWD": d.Password = value; break;
                    case "MYSAPSSO2": d.MySAP_SSO2 = value; break;
                    case "GUI": d.SAPGui = short.Parse(value); break;
                }
            }
            return d;
        }
    }

    public class ConnectionPerformance
    {
        public int BytesSent { get; internal set; }
        public int BytesReceived { get; internal set; }
    }

    /// <summary>A connection to the server; Open logs on with the destination's user and password.</summary>
    public class Connection : Component
    {
        private Destination mDestination;
        private int mRfcHandle;
        private readonly ConnectionPerformance mPerformance = new ConnectionPerformance();

        public Connection(Destination destination) { mDestination = destination; }
        public Connection(string connectionString) : this(Destination.Parse(connectionString)) { }

        public Destination Destination { get { return mDestination; } }
        public string ConnectionString { get { return mDestination.ConnectionString; } }
        public bool ShouldValidateRfcStructure { get; set; }
        public ConnectionPerformance Performance { get { return mPerformance; } }
        public bool IsOpen { get { return mRfcHandle != 0 && Server.IsSessionOpen(mRfcHandle); } }

        /// <summary>The handle of the server session; setting it adopts a session opened elsewhere (the logon control).</summary>
        public int RfcHandle
        {
            get { return mRfcHandle; }
            set { mRfcHandle = value; }
        }

        public string ApplicationServer { get { return Info("HOST", mDestination.AppServerHost); } }
        public string SystemNumber { get { return Info("SYSNR", mDestination.SystemNumber.ToString("00")); } }
        public string SystemRelease { get { return Info("RELEASE", ""); } }
        public string KernelRelease { get { return Info("KERNEL_RELEASE", ""); } }
        public string PartnerCodepage { get { return Info("CODEPAGE", ""); } }
        public string OwnCodepage { get { return "4103"; } }

        private string Info(string key, string fallback)
        {
            string v = IsOpen ? Server.SessionInfo(mRfcHandle, key) : null;
            return string.IsNullOrEmpty(v) ? fallback : v;
        }

        /// <summary>Logs on; a refused logon raises RfcCommunicationException. Returns 0 on success.</summary>
        public int Open()
        {
            if (IsOpen) return 0;
            mRfcHandle = Server.Logon(mDestination);
            return 0;
        }

        public void Close()
        {
            if (mRfcHandle != 0) Server.Logoff(mRfcHandle);
            mRfcHandle = 0;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Close();
            base.Dispose(disposing);
        }
    }

    public class SAPConnection : Connection
    {
        public SAPConnection(Destination destination) : base(destination) { }
        public SAPConnection(string connectionString) : base(connectionString) { }
    }
}
