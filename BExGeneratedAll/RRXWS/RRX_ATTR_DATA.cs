/*
 * Carries one RRX_ATTR_DATA row for SAP .NET Connector as five string properties, each over a
 * private field. RfcField attributes give each field's offsets in both byte layouts, and
 * XmlElement marks each property as an unqualified XML element. RRX_ATTR_DATATable creates these
 * rows and holds them.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// With no int field there is no padding. Offsets run 0, 6, 36, 66 and 126 in the first layout
    /// and 0, 12, 72, 132 and 252 in the second. CAPTION ends at 126+60 or 252+120, which equals
    /// the totals 186 and 372.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RRX_ATTR_DATA", Length=186, Length2=372)]
    public class RRX_ATTR_DATA : SAPStructure {
        
        private string _TUPLE_ORDINAL;
        
        private string _CHANM;
        
        private string _ATTRINM;
        
        private string _ATTRIVL;
        
        private string _CAPTION;
        
        /// <summary>
        /// TUPLE_ORDINAL is RFCTYPE_NUM yet stored as a string. Nothing here checks its digits or
        /// its 6-character width.
        /// </summary>
        [RfcFieldAttribute(AbapName="TUPLE_ORDINAL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=0, Offset2=0)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TUPLE_ORDINAL {
            get {
                return this._TUPLE_ORDINAL;
            }
            set {
                this._TUPLE_ORDINAL = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CHANM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=6, Offset2=12)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHANM {
            get {
                return this._CHANM;
            }
            set {
                this._CHANM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=36, Offset2=72)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                this._ATTRINM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRIVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=66, Offset2=132)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRIVL {
            get {
                return this._ATTRIVL;
            }
            set {
                this._ATTRIVL = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=126, Offset2=252)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAPTION {
            get {
                return this._CAPTION;
            }
            set {
                this._CAPTION = value;
            }
        }
    }
}
