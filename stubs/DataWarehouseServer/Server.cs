// Stand-in for the remote data-warehouse server (not the real server): sessions and the function table.
using System;
using System.Collections.Generic;

namespace DataWarehouseServer
{
    /// <summary>A logged-on user.</summary>
    public class Session
    {
        public int Handle;
        public string Client;
        public string User;
        public string Language;
        /// <summary>Per-session values a handler keeps (e.g. the debug level).</summary>
        public readonly Row Values = new Row();
    }

    /// <summary>
    /// The server: logon against data/users.xml, and calls dispatched to the handler registered for the
    /// function name (see Functions). A function without a handler raises FUNCTION_NOT_EXIST.
    /// </summary>
    public static class Server
    {
        private static readonly Dictionary<int, Session> msSessions = new Dictionary<int, Session>();
        private static int msNextHandle = 1;

        public static int Logon(string client, string user, string password, string language, string ticket)
        {
            var system = Data.System;
            if (!string.IsNullOrEmpty(client) && client != system.Text("CLIENT"))
                throw new LogonError("Client " + client + " is not available in this system");
            Row account = Data.FindUser(user);
            if (account == null || string.IsNullOrEmpty(password) || account.Text("PASSWORD") != password)
                throw new LogonError("Name or password is incorrect (repeat logon)");
            var session = new Session
            {
                Client = system.Text("CLIENT"),
                User = account.Text("NAME").ToUpperInvariant(),
                Language = string.IsNullOrEmpty(language) ? account.Text("LANGUAGE") : language.ToUpperInvariant(),
            };
            if (string.IsNullOrEmpty(session.Language)) session.Language = system.Text("LANGUAGE");
            lock (msSessions)
            {
                session.Handle = msNextHandle++;
                msSessions[session.Handle] = session;
            }
            return session.Handle;
        }

        public static void Logoff(int handle)
        {
            lock (msSessions) msSessions.Remove(handle);
        }

        public static bool IsOpen(int handle)
        {
            lock (msSessions) return msSessions.ContainsKey(handle);
        }

        /// <summary>A value of the system data (HOST, RELEASE, CODEPAGE ...) for an open session.</summary>
        public static string SessionInfo(int handle, string key)
        {
            return IsOpen(handle) ? Data.System.Text(key) : null;
        }

        public static void Call(int handle, RfcCall call)
        {
            Session session;
            lock (msSessions)
                if (!msSessions.TryGetValue(handle, out session)) throw new LogonError("Connection closed");
            Action<Session, RfcCall> handler = Functions.Find(call.Function);
            if (handler == null) throw new AbapError("FUNCTION_NOT_EXIST", "Function " + call.Function + " not found");
            handler(session, call);
        }
    }
}
