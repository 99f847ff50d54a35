/*
 * Holds one BICS_PROV_MESSAGE row as a plain property bag that SAP .NET Connector moves between
 * .NET and ABAP using the RfcStructure and RfcField attributes. Each property reads and writes one
 * private field with no other logic. Each RfcField attribute gives the ABAP name, the RFC type and
 * two byte layouts, Length/Offset and Length2/Offset2. BICS_PROV_T_MESSAGE builds these rows in
 * CreateNewRow and returns them through its typed indexer.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// The totals 448 and 892 equal where the last field ends: TEXT starts at 228 or 452 and spans
    /// 220 or 440. Adding, removing or resizing a field means recomputing every later offset and
    /// both totals.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="BICS_PROV_MESSAGE", Length=448, Length2=892)]
    public class BICS_PROV_MESSAGE : SAPStructure {
        
        private int _CONTEXT_ID;
        
        private string _MSGTY;
        
        private string _MSGID;
        
        private string _MSGNO;
        
        private string _MSGV1;
        
        private string _MSGV2;
        
        private string _MSGV3;
        
        private string _MSGV4;
        
        private string _TEXT;
        
        /// <summary>
        /// CONTEXT_ID is the only int field, so it takes 4 bytes in both layouts. Every CHAR or NUM
        /// field doubles in the second layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="CONTEXT_ID", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int CONTEXT_ID {
            get {
                return this._CONTEXT_ID;
            }
            set {
                this._CONTEXT_ID = value;
            }
        }
        
        /// <summary>
        /// MSGTY takes 1 byte, or 2 in the second layout, so MSGID begins at 5 in the first layout
        /// and at 6 in the second.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGTY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGTY {
            get {
                return this._MSGTY;
            }
            set {
                this._MSGTY = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGID {
            get {
                return this._MSGID;
            }
            set {
                this._MSGID = value;
            }
        }
        
        /// <summary>
        /// Although it is RFCTYPE_NUM, MSGNO is held as a string. The setter neither converts it
        /// nor checks its digits or its 3-character width.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGNO", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGNO {
            get {
                return this._MSGNO;
            }
            set {
                this._MSGNO = value;
            }
        }
        
        /// <summary>
        /// MSGV1 to MSGV4 are four equal 50/100 slots laid end to end. They start at 28, 78, 128
        /// and 178, or at 52, 152, 252 and 352 in the second layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGV1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV1 {
            get {
                return this._MSGV1;
            }
            set {
                this._MSGV1 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGV2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV2 {
            get {
                return this._MSGV2;
            }
            set {
                this._MSGV2 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGV3", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV3 {
            get {
                return this._MSGV3;
            }
            set {
                this._MSGV3 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGV4", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV4 {
            get {
                return this._MSGV4;
            }
            set {
                this._MSGV4 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=228, Offset2=452)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
    }
}
