/*
 * Represents one RRX_AXIS_ATTRS row for SAP .NET Connector as five string properties with no logic
 * beyond reading and writing their private fields. RfcField attributes set each field's single-
 * and double-byte position, and XmlElement writes each property as an unqualified element.
 * RRX_AXIS_ATTRSTable creates and stores these rows.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// Offsets 0, 3, 33, 63 and 64 fit end to end, and each second-layout offset is twice the
    /// first. CAPTION starts at 64 or 128 and adds 60 or 120, giving the totals 124 and 248.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RRX_AXIS_ATTRS", Length=124, Length2=248)]
    public class RRX_AXIS_ATTRS : SAPStructure {
        
        private string _AXIS;
        
        private string _CHANM;
        
        private string _ATTRINM;
        
        private string _CHAPRSNT;
        
        private string _CAPTION;
        
        /// <summary>
        /// AXIS is a 3-digit NUM field stored as text, and the setter does no numeric parsing.
        /// </summary>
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
        
        [RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=33, Offset2=66)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                this._ATTRINM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CHAPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=63, Offset2=126)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHAPRSNT {
            get {
                return this._CHAPRSNT;
            }
            set {
                this._CHAPRSNT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=64, Offset2=128)]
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
