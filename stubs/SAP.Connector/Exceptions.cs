// Stand-in for the connector library SAP.Connector (not the real library): exceptions of a remote call.
using System;

namespace SAP.Connector
{
    /// <summary>Which side a call failed on.</summary>
    public enum RfcErrorGroup { None, Communication, SystemFailure, AbapException }

    public class RfcException : Exception
    {
        private readonly string mErrorCode;
        private readonly RfcErrorGroup mErrorGroup;

        public RfcException() : this("") { }
        public RfcException(string message) : this(message, "", RfcErrorGroup.None) { }
        protected RfcException(string message, string errorCode, RfcErrorGroup errorGroup) : base(message)
        {
            mErrorCode = errorCode ?? "";
            mErrorGroup = errorGroup;
        }

        /// <summary>The name of the exception the called function raised, or "".</summary>
        public string ErrorCode { get { return mErrorCode; } }
        public RfcErrorGroup ErrorGroup { get { return mErrorGroup; } }
    }

    /// <summary>An exception the called function raised by name; ErrorCode holds that name.</summary>
    public class RfcAbapException : RfcException
    {
        public RfcAbapException(string errorCode) : this(errorCode, errorCode) { }
        public RfcAbapException(string errorCode, string message) : base(message, errorCode, RfcErrorGroup.AbapException) { }
    }

    public class RfcSystemException : RfcException
    {
        public RfcSystemException(string message) : base(message, "", RfcErrorGroup.SystemFailure) { }
    }

    public class RfcCommunicationException : RfcException
    {
        public RfcCommunicationException(string message) : base(message, "", RfcErrorGroup.Communication) { }
    }
}
