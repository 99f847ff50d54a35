/*
 * Declares a record that the SAP connector maps onto a fixed-width RFC structure and that the XML
 * serializer maps onto named elements, both driven by the attributes on each property. Each
 * property hands its string straight to and from a private field, so widths, types and positions
 * exist only in the attributes.
 */
namespace dramevel.bi.et.Communication.RZX0{
    using System.Xml.Serialization;
    using SAP.Connector;
    using dramevel.bi.et.Communication;
    
    
    /// <summary>
    /// Seven character fields laid end to end: 60+70+60+70+10+70+12 = 352, the declared Length;
    /// every width doubles for Length2 = 704. Any change to one width shifts the offsets of all
    /// later fields.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_CHAVLKEYTEXT", Length=352, Length2=704)]
    [System.SerializableAttribute()]
    public class RSZX_CHAVLKEYTEXT : SAPStructure {
        
        /// <summary>
        /// Every backing field starts null, and the accessors pass values through unchanged, so an
        /// unset field reads back as null.
        /// </summary>
        private string _CHAVL;
        
        private string _CHAVL_EXT;
        
        private string _CHAVL_NC;
        
        private string _TEXT;
        
        private string _ICONID;
        
        private string _CHAVL_EXT_NC;
        
        private string _NODEID;
        
        /// <summary>
        /// Occupies offsets 0 to 59, which is why CHAVL_EXT starts at 60.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("CHAVL")]
        public string CHAVL {
            get {
                return this._CHAVL;
            }
            set {
                // Stores the value as given; nothing here trims or pads it to the 60-character
                // width.
                this._CHAVL = value;
            }
        }
        
        /// <summary>
        /// Starts at 60, right after the 60-character CHAVL, and is 70 wide, so CHAVL_NC begins at
        /// 130.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=60, Offset2=120)]
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT")]
        public string CHAVL_EXT {
            get {
                return this._CHAVL_EXT;
            }
            set {
                this._CHAVL_EXT = value;
            }
        }
        
        /// <summary>
        /// Offset 130 is 60 for CHAVL plus 70 for CHAVL_EXT, and Offset2 260 is twice that. The XML
        /// element name below differs from the property name, so renaming the property leaves the
        /// XML unchanged, while editing that string changes which element is read and written.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL_NC", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=130, Offset2=260)]
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fNC")]
        public string CHAVL_NC {
            get {
                return this._CHAVL_NC;
            }
            set {
                this._CHAVL_NC = value;
            }
        }
        
        /// <summary>
        /// Begins at 190, which is 130 plus 60, and its 70 characters end at 260, where ICONID
        /// starts.
        /// </summary>
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=190, Offset2=380)]
        [System.Xml.Serialization.XmlElementAttribute("TEXT")]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
        
        /// <summary>
        /// Ten characters at 260 to 269, so CHAVL_EXT_NC starts at 270, or 540 double width.
        /// </summary>
        [RfcFieldAttribute(AbapName="ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=260, Offset2=520)]
        [System.Xml.Serialization.XmlElementAttribute("ICONID")]
        public string ICONID {
            get {
                return this._ICONID;
            }
            set {
                this._ICONID = value;
            }
        }
        
        /// <summary>
        /// Seventy characters wide from 270, ending at 340, where NODEID begins.
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL_EXT_NC", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=270, Offset2=540)]
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT_--5fNC")]
        public string CHAVL_EXT_NC {
            get {
                return this._CHAVL_EXT_NC;
            }
            set {
                this._CHAVL_EXT_NC = value;
            }
        }
        
        /// <summary>
        /// Last field at 340 with width 12, ending at 352, the total record length.
        /// </summary>
        [RfcFieldAttribute(AbapName="NODEID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=340, Offset2=680)]
        [System.Xml.Serialization.XmlElementAttribute("NODEID")]
        public string NODEID {
            get {
                return this._NODEID;
            }
            set {
                this._NODEID = value;
            }
        }
    }
}
