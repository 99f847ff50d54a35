/*
 * Holds one RRX_AXIS_DATA row for SAP .NET Connector as nine string properties, each reading and
 * writing a private field. RfcField attributes give each field's ABAP name, RFC type and offsets
 * in both byte layouts. XmlElement makes XML serialization write each property as an unqualified
 * element. The types stay strings even for NUM fields, so no conversion takes place here.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// All nine fields are laid end to end, and with no int among them there is no padding. OPT
    /// starts at 259/518 and spans 2/4, ending at 261 and 522, which are the declared totals.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RRX_AXIS_DATA", Length=261, Length2=522)]
    public class RRX_AXIS_DATA : SAPStructure {
        
        private string _TUPLE_ORDINAL;
        
        private string _CHANM;
        
        private string _CAPTION;
        
        private string _CHAVL;
        
        private string _CHAVL_EXT;
        
        private string _NIOBJNM;
        
        private string _TLEVEL;
        
        private string _DRILLSTATE;
        
        private string _OPT;
        
        /// <summary>
        /// TUPLE_ORDINAL uses the same 6-character NUM slot at offset 0 as in RRX_ATTR_DATA, and it
        /// is likewise stored as a string.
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
        
        [RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=36, Offset2=72)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAPTION {
            get {
                return this._CAPTION;
            }
            set {
                this._CAPTION = value;
            }
        }
        
        /// <summary>
        /// CHAVL (60/120) and CHAVL_EXT (70/140) sit back to back. CHAVL_EXT begins at 96+60=156 or
        /// 192+120=312, and its end, 226 or 452, is where NIOBJNM starts.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=96, Offset2=192)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHAVL {
            get {
                return this._CHAVL;
            }
            set {
                this._CHAVL = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=156, Offset2=312)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHAVL_EXT {
            get {
                return this._CHAVL_EXT;
            }
            set {
                this._CHAVL_EXT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="NIOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=226, Offset2=452)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NIOBJNM {
            get {
                return this._NIOBJNM;
            }
            set {
                this._NIOBJNM = value;
            }
        }
        
        /// <summary>
        /// TLEVEL is a two-digit NUM field kept as a string. At 256/512 it follows NIOBJNM's 30/60
        /// span.
        /// </summary>
        [RfcFieldAttribute(AbapName="TLEVEL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=256, Offset2=512)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TLEVEL {
            get {
                return this._TLEVEL;
            }
            set {
                this._TLEVEL = value;
            }
        }
        
        /// <summary>
        /// DRILLSTATE takes one character (1 or 2 bytes) and OPT takes two (2 or 4 bytes). Neither
        /// setter trims the value or checks its length.
        /// </summary>
        [RfcFieldAttribute(AbapName="DRILLSTATE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=258, Offset2=516)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DRILLSTATE {
            get {
                return this._DRILLSTATE;
            }
            set {
                this._DRILLSTATE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="OPT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=259, Offset2=518)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OPT {
            get {
                return this._OPT;
            }
            set {
                this._OPT = value;
            }
        }
    }
}
