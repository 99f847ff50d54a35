/*
 * Declares a record that the SAP connector maps onto a fixed-width RFC structure and that the XML
 * serializer maps onto named elements. In order, it holds a 60-character text, a two-digit number,
 * four one-character flags and a second 60-character text. Each property passes its string
 * straight through to a private field.
 */
namespace dramevel.bi.et.Communication.RZX0{
    using System.Xml.Serialization;
    using SAP.Connector;
    using dramevel.bi.et.Communication;
    
    
    /// <summary>
    /// Fields total 60+2+1+1+1+1+60 = 126 characters, the declared Length; every width doubles for
    /// Length2 = 252. Changing any width moves the offsets of every later field.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_HIER_PROP_GET", Length=126, Length2=252)]
    [System.SerializableAttribute()]
    public class RSZX_EPAR_HIER_PROP_GET : SAPStructure {
        
        /// <summary>
        /// Backing fields start null, so an unset property reads back as null.
        /// </summary>
        private string _HIER_TXTLG;
        
        private string _STARTLEVEL;
        
        private string _NODEPOSITION;
        
        private string _ALEAFNODSP;
        
        private string _ALEAFNODCH;
        
        private string _SPOC_FLAG;
        
        private string _HIERNODE_TXTLG;
        
        /// <summary>
        /// Occupies offsets 0 to 59, which is why STARTLEVEL starts at 60, or 120 double width. The
        /// XML element name differs from the property name and must stay as written for existing
        /// XML to be read.
        /// </summary>
        [RfcFieldAttribute(AbapName="HIER_TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("HIER_--5fTXTLG")]
        public string HIER_TXTLG {
            get {
                return this._HIER_TXTLG;
            }
            set {
                // Stores the value unchanged; a text longer than 60 characters is not cut here.
                this._HIER_TXTLG = value;
            }
        }
        
        /// <summary>
        /// Two-digit NUM kept as a string, so values run from "00" to "99" with their leading zeros
        /// kept.
        /// </summary>
        [RfcFieldAttribute(AbapName="STARTLEVEL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=60, Offset2=120)]
        [System.Xml.Serialization.XmlElementAttribute("STARTLEVEL")]
        public string STARTLEVEL {
            // Returns the digits as text, so comparing two levels as strings orders them correctly
            // only while both keep two digits, as in "09" before "10".
            get {
                return this._STARTLEVEL;
            }
            set {
                this._STARTLEVEL = value;
            }
        }
        
        /// <summary>
        /// The four one-character flags sit at offsets 62 to 65, so HIERNODE_TXTLG starts at 66.
        /// </summary>
        [RfcFieldAttribute(AbapName="NODEPOSITION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=62, Offset2=124)]
        [System.Xml.Serialization.XmlElementAttribute("NODEPOSITION")]
        public string NODEPOSITION {
            get {
                return this._NODEPOSITION;
            }
            set {
                this._NODEPOSITION = value;
            }
        }
        
        /// <summary>
        /// Offset 63 follows NODEPOSITION at 62, and Offset2 126 is twice that, as for every field
        /// here.
        /// </summary>
        [RfcFieldAttribute(AbapName="ALEAFNODSP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=63, Offset2=126)]
        [System.Xml.Serialization.XmlElementAttribute("ALEAFNODSP")]
        public string ALEAFNODSP {
            get {
                return this._ALEAFNODSP;
            }
            set {
                this._ALEAFNODSP = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ALEAFNODCH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=64, Offset2=128)]
        [System.Xml.Serialization.XmlElementAttribute("ALEAFNODCH")]
        public string ALEAFNODCH {
            get {
                return this._ALEAFNODCH;
            }
            set {
                this._ALEAFNODCH = value;
            }
        }
        
        /// <summary>
        /// Last flag, at 65 (130 double width). Like HIER_TXTLG, its XML element name is written
        /// differently from the property name.
        /// </summary>
        [RfcFieldAttribute(AbapName="SPOC_FLAG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=65, Offset2=130)]
        [System.Xml.Serialization.XmlElementAttribute("SPOC_--5fFLAG")]
        public string SPOC_FLAG {
            get {
                return this._SPOC_FLAG;
            }
            set {
                this._SPOC_FLAG = value;
            }
        }
        
        /// <summary>
        /// Last field: 66 + 60 = 126, the record length.
        /// </summary>
        [RfcFieldAttribute(AbapName="HIERNODE_TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=66, Offset2=132)]
        [System.Xml.Serialization.XmlElementAttribute("HIERNODE_--5fTXTLG")]
        public string HIERNODE_TXTLG {
            get {
                return this._HIERNODE_TXTLG;
            }
            // Accepts null or any length; only the attribute declares the 60-character width.
            set {
                this._HIERNODE_TXTLG = value;
            }
        }
    }
}
