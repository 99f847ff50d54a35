/*
 * Maps a request structure for RFC transfer and XML serialization that pairs a 30-character OBJID
 * with a 30-character ROLE, a 10-digit NODE and four one-character fields. Values pass through the
 * properties unchanged. The RfcField attributes alone fix where each value sits in the 74-byte
 * record.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    
    
    /// <summary>
    /// Every field is character-based, so each Offset2 and Length2 is exactly double its
    /// counterpart, and the total of 74 becomes 148.
    /// </summary>
    [RfcStructure(AbapName="RSDT_IPAR_OBJSET", Length=74, Length2=148)]
    [Serializable()]
    public class RSDT_IPAR_OBJSET : SAPStructure {
        
        private string _OBJID;
        
        private string _IS_NEW;
        
        private string _ROLE;
        
        private string _NODE;
        
        private string _DEQUEUE_MODE;
        
        private string _SAVEROLEREFONLY;
        
        private string _ENQUEUE_MODE;
        
        /// <summary>
        /// OBJID takes offsets 0 to 29 and matches the OBJID slot of RSDT_IPAR_OBJGET in name, type
        /// and size.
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
        /// IS_NEW is a single character placed between the two 30-character fields, so ROLE starts
        /// at 31, not 30.
        /// </summary>
        [RfcField(AbapName="IS_NEW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElementAttribute("IS_NEW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IS_NEW {
            get {
                return this._IS_NEW;
            }
            set {
                this._IS_NEW = value;
            }
        }
        
        /// <summary>
        /// ROLE spans offsets 31 to 60 and ends where NODE begins at 61.
        /// </summary>
        [RfcField(AbapName="ROLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=31, Offset2=62)]
        [XmlElementAttribute("ROLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ROLE {
            get {
                return this._ROLE;
            }
            set {
                this._ROLE = value;
            }
        }
        
        /// <summary>
        /// NODE is declared RFCTYPE_NUM with 10 digits but typed as string, so its value is handled
        /// as text. It spans offsets 61 to 70.
        /// </summary>
        [RfcField(AbapName="NODE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=61, Offset2=122)]
        [XmlElementAttribute("NODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NODE {
            get {
                return this._NODE;
            }
            set {
                this._NODE = value;
            }
        }
        
        /// <summary>
        /// DEQUEUE_MODE, SAVEROLEREFONLY and ENQUEUE_MODE fill the last three bytes, 71, 72 and 73.
        /// ENQUEUE_MODE therefore ends at the structure length of 74, or at 146+2=148 in the
        /// doubled layout.
        /// </summary>
        [RfcField(AbapName="DEQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=71, Offset2=142)]
        [XmlElementAttribute("DEQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DEQUEUE_MODE {
            get {
                return this._DEQUEUE_MODE;
            }
            set {
                this._DEQUEUE_MODE = value;
            }
        }
        
        [RfcField(AbapName="SAVEROLEREFONLY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=72, Offset2=144)]
        [XmlElementAttribute("SAVEROLEREFONLY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SAVEROLEREFONLY {
            get {
                return this._SAVEROLEREFONLY;
            }
            set {
                this._SAVEROLEREFONLY = value;
            }
        }
        
        [RfcField(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=73, Offset2=146)]
        [XmlElementAttribute("ENQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ENQUEUE_MODE {
            get {
                return this._ENQUEUE_MODE;
            }
            set {
                this._ENQUEUE_MODE = value;
            }
        }
    }
}
