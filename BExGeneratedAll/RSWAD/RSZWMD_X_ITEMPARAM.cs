using SAP.Connector;
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RSWAD {
    #pragma warning disable
    
    /// <summary>
    ///Structure RSZWMD_X_ITEMPARAM. 
    ///</summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZWMD_X_ITEMPARAM", Length=720, Length2=1428)]
    [System.Serializable()]
    public class RSZWMD_X_ITEMPARAM : SAPStructure {
        /// <summary>
        /// Backing fields mirror the RFC layout below; the connector places each field by its
        /// Offset and Length attributes, not by declaration order, so reordering these fields
        /// changes nothing on the wire.
        /// </summary>
        private string _NAMESPACEPREFIX;
        private string _MDITEMNAME;
        private string _VERSION;
        private string _PARAMNAME;
        private string _MANDATORY;
        /// <summary>
        /// DISPLAYORDER is the only non-string field here; as a C# int it defaults to 0 rather than
        /// null when never set.
        /// </summary>
        private int _DISPLAYORDER;
        private string _PARAMTYPE;
        private string _PARAMCAT;
        /// <summary>
        /// CHR_MAX_LEN is NUMC, so it is kept as a digit string, not a number; a value needs all
        /// three digits, for example "005".
        /// </summary>
        private string _CHR_MAX_LEN;
        private string _F4TYPE;
        private string _F4DOMAIN;
        private string _F1HELP;
        private string _OD_TYPE;
        private string _NOROOT;
        /// <summary>
        /// VALUE starts at Offset2 238, which is even, so no padding is needed after NOROOT ends at
        /// 236 plus 2.
        /// </summary>
        private string _VALUE;
        private string _GROUPNAME;
        /// <summary>
        /// CAPTION sits at Offset 403, Offset2 798: 373 plus 30 for GROUPNAME, and 738 plus 60 in
        /// the double-byte layout.
        /// </summary>
        private string _CAPTION;
        /// <summary>
        /// DESCRIPTION is the last field: Offset2 918 plus 510 gives the structure's Length2 of
        /// 1428, and Offset 463 plus 255 gives 718 against Length 720, leaving 2 trailing bytes in
        /// the single-byte layout.
        /// </summary>
        private string _DESCRIPTION;
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 2 (0x0002)(2 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="NAMESPACEPREFIX", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("NAMESPACEPREFIX", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NAMESPACEPREFIX {
            // Accessors hold the value with no trimming or length check; text longer than the
            // declared CHAR length has to be handled when the structure is sent.
            get {
                return _NAMESPACEPREFIX;
            }
            set {
                _NAMESPACEPREFIX = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 30 (0x001E)(30 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="MDITEMNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=2, Offset2=4)]
        [System.Xml.Serialization.XmlElementAttribute("MDITEMNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MDITEMNAME {
            get {
                return _MDITEMNAME;
            }
            set {
                _MDITEMNAME = value;
            }
        }
        
        /// <summary>
        ///ABAP type "NUMC". 
        ///<para>SAP Data type: NUMC, SAP Length: 3 (0x0003)(3 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=32, Offset2=64)]
        [System.Xml.Serialization.XmlElementAttribute("VERSION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string VERSION {
            get {
                return _VERSION;
            }
            set {
                _VERSION = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 30 (0x001E)(30 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="PARAMNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=35, Offset2=70)]
        [System.Xml.Serialization.XmlElementAttribute("PARAMNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARAMNAME {
            // PARAMNAME starts at Offset 35, right after VERSION's 3 characters at 32, and at
            // Offset2 70 in the double-byte layout, which is 64 plus 6.
            get {
                return _PARAMNAME;
            }
            set {
                _PARAMNAME = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 1 (0x0001)(1 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="MANDATORY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=65, Offset2=130)]
        [System.Xml.Serialization.XmlElementAttribute("MANDATORY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MANDATORY {
            get {
                return _MANDATORY;
            }
            set {
                _MANDATORY = value;
            }
        }
        
        /// <summary>
        ///ABAP type "INT4". 
        ///<para>SAP Data type: INT4, SAP Length: 4 (0x0004)(4 bytes) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DISPLAYORDER", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=68, Offset2=132)]
        [System.Xml.Serialization.XmlElementAttribute("DISPLAYORDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int DISPLAYORDER {
            // DISPLAYORDER is at Offset 68 while MANDATORY ends at 66, so 2 bytes of padding come
            // first; in the double-byte layout 130 plus 2 is already 132 and no gap is needed.
            get {
                return _DISPLAYORDER;
            }
            set {
                _DISPLAYORDER = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 10 (0x000A)(10 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="PARAMTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=72, Offset2=136)]
        [System.Xml.Serialization.XmlElementAttribute("PARAMTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARAMTYPE {
            get {
                return _PARAMTYPE;
            }
            set {
                _PARAMTYPE = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 2 (0x0002)(2 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="PARAMCAT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=82, Offset2=156)]
        [System.Xml.Serialization.XmlElementAttribute("PARAMCAT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARAMCAT {
            get {
                return _PARAMCAT;
            }
            set {
                _PARAMCAT = value;
            }
        }
        
        /// <summary>
        ///ABAP type "NUMC". 
        ///<para>SAP Data type: NUMC, SAP Length: 3 (0x0003)(3 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="CHR_MAX_LEN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=84, Offset2=160)]
        [System.Xml.Serialization.XmlElementAttribute("CHR_MAX_LEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHR_MAX_LEN {
            get {
                return _CHR_MAX_LEN;
            }
            set {
                _CHR_MAX_LEN = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 2 (0x0002)(2 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="F4TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=87, Offset2=166)]
        [System.Xml.Serialization.XmlElementAttribute("F4TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string F4TYPE {
            get {
                return _F4TYPE;
            }
            set {
                _F4TYPE = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 30 (0x001E)(30 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="F4DOMAIN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=89, Offset2=170)]
        [System.Xml.Serialization.XmlElementAttribute("F4DOMAIN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string F4DOMAIN {
            get {
                return _F4DOMAIN;
            }
            set {
                _F4DOMAIN = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 1 (0x0001)(1 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="F1HELP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=119, Offset2=230)]
        [System.Xml.Serialization.XmlElementAttribute("F1HELP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string F1HELP {
            get {
                return _F1HELP;
            }
            set {
                _F1HELP = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 2 (0x0002)(2 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="OD_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=120, Offset2=232)]
        [System.Xml.Serialization.XmlElementAttribute("OD_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OD_TYPE {
            get {
                return _OD_TYPE;
            }
            set {
                _OD_TYPE = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 1 (0x0001)(1 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="NOROOT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=122, Offset2=236)]
        [System.Xml.Serialization.XmlElementAttribute("NOROOT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NOROOT {
            get {
                return _NOROOT;
            }
            set {
                _NOROOT = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 250 (0x00FA)(250 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=250, Length2=500, Offset=123, Offset2=238)]
        [System.Xml.Serialization.XmlElementAttribute("VALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string VALUE {
            // With 250 characters VALUE is one of the two widest fields here, so it sets most of
            // the record size: 500 of the 1428 double-byte bytes.
            get {
                return _VALUE;
            }
            set {
                _VALUE = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 30 (0x001E)(30 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="GROUPNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=373, Offset2=738)]
        [System.Xml.Serialization.XmlElementAttribute("GROUPNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string GROUPNAME {
            get {
                return _GROUPNAME;
            }
            set {
                _GROUPNAME = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 60 (0x003C)(60 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=403, Offset2=798)]
        [System.Xml.Serialization.XmlElementAttribute("CAPTION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAPTION {
            get {
                return _CAPTION;
            }
            set {
                _CAPTION = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 255 (0x00FF)(255 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DESCRIPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=463, Offset2=918)]
        [System.Xml.Serialization.XmlElementAttribute("DESCRIPTION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DESCRIPTION {
            get {
                return _DESCRIPTION;
            }
            set {
                _DESCRIPTION = value;
            }
        }
    }
}
