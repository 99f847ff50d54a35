/*
 * Maps a request structure for RFC transfer and XML serialization: a 30-character OBJID followed
 * by three one-character fields, ENQUEUE_MODE, CHECK_AUTH_ONLY and AS_COPY. Values are stored and
 * returned unchanged.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    
    
    /// <summary>
    /// The length is 30 for OBJID plus three single characters, which makes 33. Every Offset2 is
    /// twice its Offset, so the doubled layout is 66.
    /// </summary>
    [RfcStructure(AbapName="RSDT_IPAR_OBJGET", Length=33, Length2=66)]
    [Serializable()]
    public class RSDT_IPAR_OBJGET : SAPStructure {
        
        private string _OBJID;
        
        private string _ENQUEUE_MODE;
        
        private string _CHECK_AUTH_ONLY;
        
        private string _AS_COPY;
        
        /// <summary>
        /// OBJID fills offsets 0 to 29, which is why the next field starts at 30. A longer value is
        /// not shortened by this setter.
        /// </summary>
        [RfcField(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElementAttribute("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJID {
            get {
                return this._OBJID;
            }
            set {
                this._OBJID = value;
            }
        }
        
        /// <summary>
        /// The three single-character fields occupy consecutive bytes 30, 31 and 32 (60, 62 and 64
        /// in the doubled layout). Reordering them means changing every following Offset and
        /// Offset2.
        /// </summary>
        [RfcField(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElementAttribute("ENQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ENQUEUE_MODE {
            get {
                return this._ENQUEUE_MODE;
            }
            set {
                this._ENQUEUE_MODE = value;
            }
        }
        
        [RfcField(AbapName="CHECK_AUTH_ONLY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        [XmlElementAttribute("CHECK_AUTH_ONLY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHECK_AUTH_ONLY {
            get {
                return this._CHECK_AUTH_ONLY;
            }
            set {
                this._CHECK_AUTH_ONLY = value;
            }
        }
        
        [RfcField(AbapName="AS_COPY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
        [XmlElementAttribute("AS_COPY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AS_COPY {
            get {
                return this._AS_COPY;
            }
            set {
                this._AS_COPY = value;
            }
        }
    }
}
