// Stand-in for the connector library SAP.Connector (not the real library): exceptions of a remote call.
using System;

namespace SAP.Connector
{
    public class RfcException : Exception
    {
        public RfcException() { }
        public RfcException(string message) : base(message) { }
        public RfcException(string message, Exception inner) : base(message, inner) { }
    }

    /// <summary>An exception the called function raised by name; ErrorCode holds that name.</summary>
    public class RfcAbapException : RfcException
    {
        private readonly string mErrorCode;
        public RfcAbapException(string errorCode) : this(errorCode, errorCode) { }
        public RfcAbapException(string errorCode, string message) : base(message) { mErrorCode = errorCode; }
        public string ErrorCode { get { return mErrorCode; } }
    }

    public class RfcSystemException : RfcException
    {
        public RfcSystemException(string message) : base(message) { }
    }

    public class RfcCommunicationException : RfcException
    {
        public RfcCommunicationException(string message) : base(message) { }
    }
}

