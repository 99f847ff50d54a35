// Stand-in for the logon control SAPLogonCtrl (not the real control): a plain logon dialog whose connection
// opens through the connector stand-in; the server stand-in checks user and password.
using System;
using System.Runtime.InteropServices;
using SAP.Connector;

namespace SAPLogonCtrl
{
    public enum CRfcConnectionStatus { tloRfcNotConnected = 0, tloRfcConnected = 1 }

    public interface _CSAPLogonConnection
    {
        int ConnectionHandle { get; }
        void Logoff();
    }

    /// <summary>The control: holds defaults and hands out connections.</summary>
    [ProgId("SAP.LogonControl.1")]
    public class SAPLogonControlClass
    {
        public string ApplicationName { get; set; }
        public string System { get; set; }
        public string MessageServer { get; set; }
        public string ApplicationServer { get; set; }
        public int SystemNumber { get; set; }
        public string Client { get; set; }
        public string User { get; set; }
        public string Language { get; set; }
        public bool Enabled { get; set; }
        public bool Default { get; set; }

        public SAPLogonControlClass() { Enabled = true; }

        public void Enable3D() { }

        public Connection NewConnection()
        {
            return new Connection
            {
                System = System, MessageServer = MessageServer, ApplicationServer = ApplicationServer, SystemNumber = SystemNumber,
                Client = Client, User = User, Language = Language, Enabled = Enabled, ApplicationName = ApplicationName,
            };
        }
    }

    /// <summary>One logon: Logon fills what is missing through the dialog and opens the connection.</summary>
    public class Connection : _CSAPLogonConnection
    {
        private SAP.Connector.Connection mConnection;
        private string mPassword;

        public string ApplicationName { get; set; }
        public string System { get; set; }
        public string MessageServer { get; set; }
        public string ApplicationServer { get; set; }
        public int SystemNumber { get; set; }
        public string Client { get; set; }
        public string User { get; set; }
        public string Language { get; set; }
        public string Ticket { get; set; }
        public bool SNC { get; set; }
        public string SNCName { get; set; }
        public string SNCQuality { get; set; }
        public int RfcWithDialog { get; set; }
        /// <summary>False keeps the dialog's system fields read-only.</summary>
        public bool Enabled { get; set; }

        public Connection() { Enabled = true; Ticket = ""; }

        /// <summary>The password in the control's hand-over form: a lead character, then three digits per character (code + 48 + position).</summary>
        public string Password
        {
            get
            {
                var sb = new global::System.Text.StringBuilder("0");
                string p = mPassword ?? "";
                for (int i = 0; i < p.Length; i++) sb.Append(((int)p[i] + 48 + i).ToString("000"));
                return sb.ToString();
            }
            set { mPassword = value; }
        }

        public CRfcConnectionStatus IsConnected
        {
            get { return mConnection != null && mConnection.IsOpen ? CRfcConnectionStatus.tloRfcConnected : CRfcConnectionStatus.tloRfcNotConnected; }
        }

        public int ConnectionHandle { get { return mConnection == null ? 0 : mConnection.RfcHandle; } }

        /// <summary>Silent: logs on with the data set; otherwise the dialog asks until the logon works or is cancelled.</summary>
        public bool Logon(object hWnd, bool bSilent)
        {
            if (bSilent) return TryOpen() == null;
            using (var dialog = new LogonDialog(this))
                dialog.ShowDialog();
            return IsConnected == CRfcConnectionStatus.tloRfcConnected;
        }

        /// <summary>Opens the connection with the current data; returns the error text or null.</summary>
        internal string TryOpen()
        {
            var dest = new Destination
            {
                AppServerHost = string.IsNullOrEmpty(ApplicationServer) ? "localhost" : ApplicationServer,
                MsgServerHost = MessageServer,
                SAPSystemName = System,
                SystemNumber = (short)SystemNumber,
                Language = Language,
                Username = User,
                Password = mPassword,
                MySAP_SSO2 = Ticket,
            };
            short client;
            if (short.TryParse(Client, out client)) dest.Client = client;
            var connection = new SAP.Connector.Connection(dest);
            try
            {
                connection.Open();
            }
            catch (RfcException ex)
            {
                return ex.Message;
            }
            mConnection = connection;
            return null;
        }

        public void Logoff()
        {
            if (mConnection != null) mConnection.Close();
            mConnection = null;
        }

        public void SystemMessages() { }
    }
}
