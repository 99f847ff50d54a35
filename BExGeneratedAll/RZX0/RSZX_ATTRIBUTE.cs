/*
 * Maps one row of the ABAP structure RSZX_ATTRIBUTE to a .NET object for RFC calls through the SAP
 * .NET Connector. Each private string field backs one public property. Each property carries an
 * RfcFieldAttribute giving its ABAP name, RFC type, length and offset, and an XmlElementAttribute
 * that names its XML element after the same ABAP name. The class has no logic: values pass through
 * getters and setters unchanged, so padding, trimming and length checks are left to the connector
 * or the caller. The fields, in offset order, fill the 142-character record with no gaps or
 * overlaps.
 */
namespace dramevel.bi.et.Communication.RZX0{
    using System.Xml.Serialization;
    using SAP.Connector;
    using dramevel.bi.et.Communication;
    
    
    /// <summary>
    /// Length is the sum of all field lengths: 30+30+4+3+60+1 for the first six fields plus
    /// fourteen one-character fields gives 142. Length2 is 284 because every Length2 and Offset2
    /// below is exactly twice its Length and Offset, a second layout with two bytes per character.
    /// Adding, removing or resizing a field means changing both totals and every later offset
    /// together.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_ATTRIBUTE", Length=142, Length2=284)]
    [System.SerializableAttribute()]
    public class RSZX_ATTRIBUTE : SAPStructure {
        
        /// <summary>
        /// No backing field is initialised, so each property reads null until it is assigned or
        /// filled by the connector.
        /// </summary>
        private string _CHABASNM;
        
        private string _ATTRINM;
        
        private string _POSIT;
        
        private string _ATTRITP;
        
        private string _TXTLG;
        
        private string _ISTEXTATTR;
        
        private string _FLAGOPEQ;
        
        private string _INEXOPEQ;
        
        private string _FLAGOPBT;
        
        private string _INEXOPBT;
        
        private string _FLAGOPGE;
        
        private string _INEXOPGE;
        
        private string _FLAGOPLE;
        
        private string _INEXOPLE;
        
        private string _FLAGOPGT;
        
        private string _INEXOPGT;
        
        private string _FLAGOPLT;
        
        private string _INEXOPLT;
        
        private string _FLAGOPCP;
        
        private string _INEXOPCP;
        
        /// <summary>
        /// First field, at offset 0 and 30 characters long; the next field starts where this one
        /// ends, at 30, or at 60 in the doubled layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHABASNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("CHABASNM")]
        public string CHABASNM {
            get {
                return this._CHABASNM;
            }
            // The value is stored as given; nothing here checks it against the 30 characters
            // declared in the attribute.
            set {
                this._CHABASNM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("ATTRINM")]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                this._ATTRINM = value;
            }
        }
        
        /// <summary>
        /// POSIT is typed RFCTYPE_NUM with 4 digits but is exposed as a string, so callers pass and
        /// read the digits as text; this class does no numeric conversion.
        /// </summary>
        [RfcFieldAttribute(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=60, Offset2=120)]
        [System.Xml.Serialization.XmlElementAttribute("POSIT")]
        public string POSIT {
            get {
                return this._POSIT;
            }
            set {
                this._POSIT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRITP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=64, Offset2=128)]
        [System.Xml.Serialization.XmlElementAttribute("ATTRITP")]
        public string ATTRITP {
            get {
                return this._ATTRITP;
            }
            set {
                this._ATTRITP = value;
            }
        }
        
        /// <summary>
        /// The offset 67 is the sum of the three fields before it, 30+30+4+3; the 60 characters of
        /// TXTLG end at 127, where ISTEXTATTR starts.
        /// </summary>
        [RfcFieldAttribute(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=67, Offset2=134)]
        [System.Xml.Serialization.XmlElementAttribute("TXTLG")]
        public string TXTLG {
            get {
                return this._TXTLG;
            }
            set {
                this._TXTLG = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ISTEXTATTR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=127, Offset2=254)]
        [System.Xml.Serialization.XmlElementAttribute("ISTEXTATTR")]
        public string ISTEXTATTR {
            get {
                return this._ISTEXTATTR;
            }
            set {
                this._ISTEXTATTR = value;
            }
        }
        
        /// <summary>
        /// Seven pairs start here at consecutive offsets 128 through 141. Each pair is a
        /// one-character CHAR field named FLAGOP followed by a one-digit NUM field named INEXOP
        /// with the same suffix.
        /// </summary>
        [RfcFieldAttribute(AbapName="FLAGOPEQ", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=128, Offset2=256)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPEQ")]
        public string FLAGOPEQ {
            get {
                return this._FLAGOPEQ;
            }
            set {
                this._FLAGOPEQ = value;
            }
        }
        
        /// <summary>
        /// Every INEXOP field is RFCTYPE_NUM with length 1, so it holds a single digit as text; its
        /// offset is always one past its FLAGOP partner.
        /// </summary>
        [RfcFieldAttribute(AbapName="INEXOPEQ", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=129, Offset2=258)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPEQ")]
        public string INEXOPEQ {
            get {
                return this._INEXOPEQ;
            }
            set {
                this._INEXOPEQ = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPBT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=130, Offset2=260)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPBT")]
        public string FLAGOPBT {
            get {
                return this._FLAGOPBT;
            }
            set {
                this._FLAGOPBT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="INEXOPBT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=131, Offset2=262)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPBT")]
        public string INEXOPBT {
            get {
                return this._INEXOPBT;
            }
            set {
                this._INEXOPBT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPGE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=132, Offset2=264)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPGE")]
        public string FLAGOPGE {
            get {
                return this._FLAGOPGE;
            }
            set {
                this._FLAGOPGE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="INEXOPGE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=133, Offset2=266)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPGE")]
        public string INEXOPGE {
            get {
                return this._INEXOPGE;
            }
            set {
                this._INEXOPGE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=134, Offset2=268)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPLE")]
        public string FLAGOPLE {
            get {
                return this._FLAGOPLE;
            }
            set {
                this._FLAGOPLE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="INEXOPLE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=135, Offset2=270)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPLE")]
        public string INEXOPLE {
            get {
                return this._INEXOPLE;
            }
            set {
                this._INEXOPLE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPGT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=136, Offset2=272)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPGT")]
        public string FLAGOPGT {
            get {
                return this._FLAGOPGT;
            }
            set {
                this._FLAGOPGT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="INEXOPGT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=137, Offset2=274)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPGT")]
        public string INEXOPGT {
            get {
                return this._INEXOPGT;
            }
            set {
                this._INEXOPGT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPLT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=138, Offset2=276)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPLT")]
        public string FLAGOPLT {
            get {
                return this._FLAGOPLT;
            }
            set {
                this._FLAGOPLT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="INEXOPLT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=139, Offset2=278)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPLT")]
        public string INEXOPLT {
            get {
                return this._INEXOPLT;
            }
            set {
                this._INEXOPLT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAGOPCP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=140, Offset2=280)]
        [System.Xml.Serialization.XmlElementAttribute("FLAGOPCP")]
        public string FLAGOPCP {
            get {
                return this._FLAGOPCP;
            }
            set {
                this._FLAGOPCP = value;
            }
        }
        
        /// <summary>
        /// Last field: offset 141 plus length 1 equals the structure Length of 142, and Offset2 282
        /// plus Length2 2 equals 284.
        /// </summary>
        [RfcFieldAttribute(AbapName="INEXOPCP", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=141, Offset2=282)]
        [System.Xml.Serialization.XmlElementAttribute("INEXOPCP")]
        public string INEXOPCP {
            get {
                return this._INEXOPCP;
            }
            set {
                this._INEXOPCP = value;
            }
        }
    }
}
