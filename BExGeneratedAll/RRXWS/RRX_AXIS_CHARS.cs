/*
 * Represents one RRX_AXIS_CHARS row for SAP .NET Connector as five string properties, each a plain
 * wrapper over a private field. The RfcField attributes place each field in both byte layouts, and
 * XmlElement writes each property as an unqualified element. RRX_AXIS_CHARSTable creates these
 * rows and holds them.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// Every field is CHAR or NUM, so each second-layout offset is twice the first: 0, 3, 33, 34
    /// and 35 against 0, 6, 66, 68 and 70. CAPTION ends at 95 or 190, which matches the totals.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RRX_AXIS_CHARS", Length=95, Length2=190)]
    public class RRX_AXIS_CHARS : SAPStructure {
        
        private string _AXIS;
        
        private string _CHANM;
        
        private string _CHAPRSNT;
        
        private string _CHATYP;
        
        private string _CAPTION;
        
        [RfcFieldAttribute(AbapName="AXIS", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=0, Offset2=0)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AXIS {
            get {
                return this._AXIS;
            }
            set {
                this._AXIS = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CHANM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=3, Offset2=6)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHANM {
            get {
                return this._CHANM;
            }
            set {
                this._CHANM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CHAPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=33, Offset2=66)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHAPRSNT {
            get {
                return this._CHAPRSNT;
            }
            set {
                this._CHAPRSNT = value;
            }
        }
        
        /// <summary>
        /// CHATYP is a one-character NUM field kept as a string, and the setter accepts any string,
        /// including a longer one.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHATYP", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=34, Offset2=68)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHATYP {
            get {
                return this._CHATYP;
            }
            set {
                this._CHATYP = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=35, Offset2=70)]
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
