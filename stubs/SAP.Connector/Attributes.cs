// Stand-in for the connector library SAP.Connector (not the real library): enums and attributes the generated proxies use.
using System;

namespace SAP.Connector
{
    public enum RFCTYPE
    {
        RFCTYPE_CHAR = 0, CHAR = 0,
        RFCTYPE_DATE = 1, DATE = 1,
        RFCTYPE_BCD = 2, BCD = 2,
        RFCTYPE_TIME = 3, TIME = 3,
        RFCTYPE_BYTE = 4, BYTE = 4,
        RFCTYPE_ITAB = 5, ITAB = 5, RFCTYPE_TABLE = 5, TABLE = 5,
        RFCTYPE_NUM = 6, NUM = 6,
        RFCTYPE_FLOAT = 7, FLOAT = 7,
        RFCTYPE_INT = 8, INT = 8,
        RFCTYPE_INT2 = 9, INT2 = 9,
        RFCTYPE_INT1 = 10, INT1 = 10,
        RFCTYPE_STRUCTURE = 17, STRUCTURE = 17,
        RFCTYPE_STRING = 29, STRING = 29,
        RFCTYPE_XSTRING = 30, XSTRING = 30,
        RFCTYPE_XMLDATA = 31, XMLDATA = 31,
    }

    /// <summary>Direction of a parameter seen from the called function: IN is sent, OUT comes back, INOUT both.</summary>
    public enum RFCINOUT
    {
        IN = 1, RFCINOUT_IN = 1, IMPORT = 1, RFC_IMPORT = 1, IMPORTING = 1,
        OUT = 2, RFCINOUT_OUT = 2, EXPORT = 2, RFC_EXPORT = 2, EXPORTING = 2,
        INOUT = 3, RFCINOUT_INOUT = 3, RFC_CHANGING = 3, BOTH = 3, BIDIRECTIONAL = 3,
    }

    [AttributeUsage(AttributeTargets.Method)]
    public class RfcMethodAttribute : Attribute
    {
        public string AbapName;
    }

    [AttributeUsage(AttributeTargets.Parameter | AttributeTargets.ReturnValue)]
    public class RfcParameterAttribute : Attribute
    {
        public string AbapName;
        public RFCTYPE RfcType;
        public bool Optional;
        public RFCINOUT Direction;
        public int Length;
        public int Length2;
    }

    [AttributeUsage(AttributeTargets.Class)]
    public class RfcStructureAttribute : Attribute
    {
        public string AbapName;
        public int Length;
        public int Length2;
    }

    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
    public class RfcFieldAttribute : Attribute
    {
        public string AbapName;
        public RFCTYPE RfcType;
        public int Length;
        public int Length2;
        /// <summary>
        /// Nothing in these stubs reads Offset, Offset2 or Length2, and Length only reaches
        /// SAPField.FieldLength, whereas the real connector builds each structure's RFC layout from
        /// these values.
        /// </summary>
        public int Offset;
        public int Offset2;
        public int Decimals;
    }
}
