#pragma warning disable 1591

namespace dramevel.bi.et.Communication.RZX0 {
    
    
    ///Documentation for RRX_DIM
    /// <param name="IOBJNM" cat="Char" abap="IOBJNM" len="30"></param>
    /// <param name="IOBJTXT" cat="Char" abap="IOBJTXT" len="60"></param>
    /// <param name="SUMABLE" cat="Char" abap="SUMABLE" len="1"></param>
    /// <param name="IS_STRUCTURE" cat="Char" abap="IS_STRUCTURE" len="1"></param>
    /// <param name="AXIS" cat="Char" abap="AXIS" len="1"></param>
    /// <param name="POSIT" cat="NUM" abap="POSIT" len="4"></param>
    /// <param name="CHAVL_EXT" cat="Char" abap="CHAVL_EXT" len="70"></param>
    /// <param name="CHAVL_TXT" cat="Char" abap="CHAVL_TXT" len="60"></param>
    /// <param name="CHAVL" cat="Char" abap="CHAVL" len="60"></param>
    /// <param name="NODE_IOBJNM" cat="Char" abap="NODE_IOBJNM" len="30"></param>
    /// <param name="CUMUL" cat="Char" abap="CUMUL" len="1"></param>
    /// <param name="PLEVEL" cat="Char" abap="PLEVEL" len="1"></param>
    /// <param name="NOSUMS" cat="Char" abap="NOSUMS" len="1"></param>
    /// <param name="IOBJPRSNT" cat="Char" abap="IOBJPRSNT" len="1"></param>
    /// <param name="STRT_LVL" cat="NUM" abap="STRT_LVL" len="2"></param>
    /// <param name="HRY_ACTIVE" cat="Char" abap="HRY_ACTIVE" len="1"></param>
    /// <param name="HIENM" cat="Char" abap="HIENM" len="30"></param>
    /// <param name="VERSION" cat="Char" abap="VERSION" len="25"></param>
    /// <param name="DATETO" cat="Char" abap="DATETO" len="25"></param>
    /// <param name="S_TYP" cat="Char" abap="S_TYP" len="1"></param>
    /// <param name="S_OBJ" cat="Char" abap="S_OBJ" len="30"></param>
    /// <param name="S_DIR" cat="Char" abap="S_DIR" len="1"></param>
    /// <param name="S_ELTUID1" cat="Char" abap="S_ELTUID1" len="25"></param>
    /// <param name="S_ELTUID2" cat="Char" abap="S_ELTUID2" len="25"></param>
    /// <param name="HS_TYP" cat="Char" abap="HS_TYP" len="1"></param>
    /// <param name="HS_OBJ" cat="Char" abap="HS_OBJ" len="30"></param>
    /// <param name="HS_DIR" cat="Char" abap="HS_DIR" len="1"></param>
    /// <param name="HS_ELTUID1" cat="Char" abap="HS_ELTUID1" len="25"></param>
    /// <param name="HS_ELTUID2" cat="Char" abap="HS_ELTUID2" len="25"></param>
    /// <param name="HPLEVEL" cat="Char" abap="HPLEVEL" len="1"></param>
    /// <param name="NODEID" cat="NUM" abap="NODEID" len="8"></param>
    /// <param name="COND_NR" cat="NUM" abap="COND_NR" len="4"></param>
    /// <param name="CONTAINS_KYF" cat="Char" abap="CONTAINS_KYF" len="1"></param>
    /// <param name="GISTP" cat="NUM" abap="GISTP" len="1"></param>
    /// <param name="GISATTRINM" cat="Char" abap="GISATTRINM" len="30"></param>
    /// <param name="ACTIVE_SELECTION" cat="Char" abap="ACTIVE_SELECTION" len="1"></param>
    /// <param name="ACTIVE_CONDITION" cat="Char" abap="ACTIVE_CONDITION" len="1"></param>
    /// <param name="HRY_NODE_POSIT" cat="Char" abap="HRY_NODE_POSIT" len="1"></param>
    /// <param name="HIENMFLAG" cat="NUM" abap="HIENMFLAG" len="1"></param>
    /// <param name="VERSIONFLAG" cat="NUM" abap="VERSIONFLAG" len="1"></param>
    /// <param name="DATETOFLAG" cat="NUM" abap="DATETOFLAG" len="1"></param>
    /// <param name="FLAT_POSIT" cat="INT4" abap="FLAT_POSIT" len="4"></param>
    /// <param name="FLAT_S_POSIT" cat="INT4" abap="FLAT_S_POSIT" len="4"></param>
    /// <param name="FLAT_S_TYP" cat="Char" abap="FLAT_S_TYP" len="1"></param>
    /// <param name="FLAT_S_DIR" cat="Char" abap="FLAT_S_DIR" len="1"></param>
    /// <param name="ALEAFNODSP" cat="Char" abap="ALEAFNODSP" len="1"></param>
    /// <param name="ALEAFNODCH" cat="Char" abap="ALEAFNODCH" len="1"></param>
    /// <param name="SPOC" cat="Char" abap="SPOC" len="1"></param>
    /// <param name="ELTUID" cat="Char" abap="ELTUID" len="25"></param>
    /// <param name="MA_S_OBJ" cat="Char" abap="MA_S_OBJ" len="70"></param>
    /// <param name="FLAG2" cat="Char" abap="FLAG2" len="70"></param>
    /// <param name="THJT" cat="Char" abap="THJT" len="70"></param>
    /// <param name="FLAG4" cat="Char" abap="FLAG4" len="70"></param>
    /// <param name="MA_S_DIR" cat="Char" abap="MA_S_DIR" len="70"></param>
    /// <param name="MA_ACTIVE" cat="Char" abap="MA_ACTIVE" len="1"></param>
    /// <param name="MA_POSIT" cat="NUM" abap="MA_POSIT" len="4"></param>
    /// <param name="SELECTION_TYPE" cat="Char" abap="SELECTION_TYPE" len="1"></param>
    /// <param name="MA_IOBJPRSNT" cat="Char" abap="MA_IOBJPRSNT" len="1"></param>
    /// <param name="MA_S_TYP" cat="Char" abap="MA_S_TYP" len="1"></param>
    [global::System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RRX_DIM", Length=1016, Length2=2024)]
    public class RRX_DIM : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Each backing field holds whatever was last assigned through its property. The string
        /// fields start as null, not as blank-padded text, so code reading a row that was never
        /// filled must allow for null.
        /// </summary>
        private string _IOBJNM;
        
        private string _IOBJTXT;
        
        private string _SUMABLE;
        
        private string _IS_STRUCTURE;
        
        private string _AXIS;
        
        private string _POSIT;
        
        private string _CHAVL_EXT;
        
        private string _CHAVL_TXT;
        
        private string _CHAVL;
        
        private string _NODE_IOBJNM;
        
        private string _CUMUL;
        
        private string _PLEVEL;
        
        private string _NOSUMS;
        
        private string _IOBJPRSNT;
        
        private string _STRT_LVL;
        
        private string _HRY_ACTIVE;
        
        private string _HIENM;
        
        private string _VERSION;
        
        private string _DATETO;
        
        private string _S_TYP;
        
        private string _S_OBJ;
        
        private string _S_DIR;
        
        private string _S_ELTUID1;
        
        private string _S_ELTUID2;
        
        private string _HS_TYP;
        
        private string _HS_OBJ;
        
        private string _HS_DIR;
        
        private string _HS_ELTUID1;
        
        private string _HS_ELTUID2;
        
        private string _HPLEVEL;
        
        private string _NODEID;
        
        private string _COND_NR;
        
        private string _CONTAINS_KYF;
        
        private string _GISTP;
        
        private string _GISATTRINM;
        
        private string _ACTIVE_SELECTION;
        
        private string _ACTIVE_CONDITION;
        
        private string _HRY_NODE_POSIT;
        
        private string _HIENMFLAG;
        
        private string _VERSIONFLAG;
        
        private string _DATETOFLAG;
        
        /// <summary>
        /// FLAT_POSIT and FLAT_S_POSIT are the only int fields. They default to 0, so an unset
        /// value reads the same as a real zero.
        /// </summary>
        private int _FLAT_POSIT;
        
        private int _FLAT_S_POSIT;
        
        private string _FLAT_S_TYP;
        
        private string _FLAT_S_DIR;
        
        private string _ALEAFNODSP;
        
        private string _ALEAFNODCH;
        
        private string _SPOC;
        
        private string _ELTUID;
        
        private string _MA_S_OBJ;
        
        private string _FLAG2;
        
        private string _THJT;
        
        private string _FLAG4;
        
        private string _MA_S_DIR;
        
        private string _MA_ACTIVE;
        
        private string _MA_POSIT;
        
        private string _SELECTION_TYPE;
        
        private string _MA_IOBJPRSNT;
        
        private string _MA_S_TYP;
        
        /// <summary>
        /// Each property pairs an XML element name with an RfcFieldAttribute. Offset and Length
        /// place the field in the 1016-byte layout, and Offset2 and Length2 place it in the
        /// 2024-byte layout. IOBJNM opens both layouts at 0, taking 30 and 60 bytes, so the next
        /// field starts at 30 and 60.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string IOBJNM {
            // Returns the stored reference unchanged, with no trimming of trailing blanks and no
            // conversion; null if never assigned.
            get {
                return this._IOBJNM;
            }
            // The setter stores any string, including null or one longer than the declared 30
            // characters; the length in the attribute is not checked in this class.
            set {
                this._IOBJNM = value;
            }
        }
        
        /// <summary>
        /// Starts where IOBJNM ends: 0 + 30 = 30 in the first layout and 0 + 60 = 60 in the second.
        /// Every later offset is the previous offset plus the previous length, so inserting,
        /// resizing or reordering a field means recomputing every offset after it.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJTXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IOBJTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
        public string IOBJTXT {
            get {
                return this._IOBJTXT;
            }
            set {
                this._IOBJTXT = value;
            }
        }
        
        /// <summary>
        /// SUMABLE sits at 30 + 60 = 90 and 60 + 120 = 180. Each one-character flag after it
        /// advances the first layout by 1 byte and the second by 2.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SUMABLE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SUMABLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=90, Offset2=180)]
        public string SUMABLE {
            get {
                return this._SUMABLE;
            }
            set {
                this._SUMABLE = value;
            }
        }
        
        /// <summary>
        /// Where a property name contains an underscore, the XML element name writes it as --5f.
        /// XML serialization therefore uses IS_--5fSTRUCTURE rather than IS_STRUCTURE, and XML
        /// written or read through XmlSerializer depends on these exact names.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IS_--5fSTRUCTURE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IS_STRUCTURE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=91, Offset2=182)]
        public string IS_STRUCTURE {
            get {
                return this._IS_STRUCTURE;
            }
            set {
                this._IS_STRUCTURE = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("AXIS")]
        [SAP.Connector.RfcFieldAttribute(AbapName="AXIS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=92, Offset2=184)]
        public string AXIS {
            get {
                return this._AXIS;
            }
            set {
                this._AXIS = value;
            }
        }
        
        /// <summary>
        /// POSIT has RFC type NUM, a fixed-width run of digit characters, and is kept as a string.
        /// Its 4 characters are never parsed here, so callers convert the value themselves. It
        /// starts at 92 + 1 = 93, and CHAVL_EXT begins 4 bytes later at 97.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("POSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=93, Offset2=186)]
        public string POSIT {
            get {
                return this._POSIT;
            }
            set {
                this._POSIT = value;
            }
        }
        
        /// <summary>
        /// CHAVL_EXT is one of the widest fields at 70 characters. It spans 97 to 166 in the first
        /// layout and 194 to 333 in the second, so CHAVL_TXT starts at 167 and 334.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=97, Offset2=194)]
        public string CHAVL_EXT {
            get {
                return this._CHAVL_EXT;
            }
            set {
                this._CHAVL_EXT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fTXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL_TXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=167, Offset2=334)]
        public string CHAVL_TXT {
            get {
                return this._CHAVL_TXT;
            }
            set {
                this._CHAVL_TXT = value;
            }
        }
        
        /// <summary>
        /// CHAVL follows CHAVL_TXT at 167 + 60 = 227, or 334 + 120 = 454 in the wider layout.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=227, Offset2=454)]
        public string CHAVL {
            get {
                return this._CHAVL;
            }
            set {
                this._CHAVL = value;
            }
        }
        
        /// <summary>
        /// NODE_IOBJNM starts at 227 + 60 = 287 and takes 30 bytes. The four one-character flags
        /// from CUMUL to IOBJPRSNT then fill 317 through 320.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NODE_--5fIOBJNM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NODE_IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=287, Offset2=574)]
        public string NODE_IOBJNM {
            get {
                return this._NODE_IOBJNM;
            }
            set {
                this._NODE_IOBJNM = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("CUMUL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CUMUL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=317, Offset2=634)]
        public string CUMUL {
            get {
                return this._CUMUL;
            }
            set {
                this._CUMUL = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("PLEVEL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="PLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=318, Offset2=636)]
        public string PLEVEL {
            get {
                return this._PLEVEL;
            }
            set {
                this._PLEVEL = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("NOSUMS")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NOSUMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=319, Offset2=638)]
        public string NOSUMS {
            get {
                return this._NOSUMS;
            }
            set {
                this._NOSUMS = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("IOBJPRSNT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IOBJPRSNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=320, Offset2=640)]
        public string IOBJPRSNT {
            get {
                return this._IOBJPRSNT;
            }
            set {
                this._IOBJPRSNT = value;
            }
        }
        
        /// <summary>
        /// STRT_LVL is a two-character NUM field held as a string and spans 321 and 322. HRY_ACTIVE
        /// therefore starts at 323, which doubles to 646 in the second layout.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STRT_--5fLVL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="STRT_LVL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=321, Offset2=642)]
        public string STRT_LVL {
            get {
                return this._STRT_LVL;
            }
            set {
                this._STRT_LVL = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HRY_--5fACTIVE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HRY_ACTIVE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=323, Offset2=646)]
        public string HRY_ACTIVE {
            get {
                return this._HRY_ACTIVE;
            }
            set {
                this._HRY_ACTIVE = value;
            }
        }
        
        /// <summary>
        /// HIENM, VERSION and DATETO are character fields of 30, 25 and 25 bytes, laid end to end
        /// from 324 to 403. DATETO is plain character data, not a date type, so no date parsing or
        /// checking happens in this class.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIENM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=324, Offset2=648)]
        public string HIENM {
            get {
                return this._HIENM;
            }
            set {
                this._HIENM = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("VERSION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=354, Offset2=708)]
        public string VERSION {
            get {
                return this._VERSION;
            }
            set {
                this._VERSION = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("DATETO")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DATETO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=379, Offset2=758)]
        public string DATETO {
            get {
                return this._DATETO;
            }
            set {
                this._DATETO = value;
            }
        }
        
        /// <summary>
        /// S_TYP opens a run of five fields (S_TYP, S_OBJ, S_DIR, S_ELTUID1, S_ELTUID2) occupying
        /// 404 through 485, because 1 + 30 + 1 + 25 + 25 = 82. The HS_ run that follows at 486 has
        /// the same lengths in the same order.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("S_--5fTYP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="S_TYP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=404, Offset2=808)]
        public string S_TYP {
            get {
                return this._S_TYP;
            }
            set {
                this._S_TYP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("S_--5fOBJ")]
        [SAP.Connector.RfcFieldAttribute(AbapName="S_OBJ", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=405, Offset2=810)]
        public string S_OBJ {
            get {
                return this._S_OBJ;
            }
            set {
                this._S_OBJ = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("S_--5fDIR")]
        [SAP.Connector.RfcFieldAttribute(AbapName="S_DIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=435, Offset2=870)]
        public string S_DIR {
            get {
                return this._S_DIR;
            }
            set {
                this._S_DIR = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("S_--5fELTUID1")]
        [SAP.Connector.RfcFieldAttribute(AbapName="S_ELTUID1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=436, Offset2=872)]
        public string S_ELTUID1 {
            get {
                return this._S_ELTUID1;
            }
            set {
                this._S_ELTUID1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("S_--5fELTUID2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="S_ELTUID2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=461, Offset2=922)]
        public string S_ELTUID2 {
            get {
                return this._S_ELTUID2;
            }
            set {
                this._S_ELTUID2 = value;
            }
        }
        
        /// <summary>
        /// Offset2 972 is exactly 2 × 486. Every field before FLAT_S_POSIT has an Offset2 that is
        /// twice its Offset.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fTYP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HS_TYP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=486, Offset2=972)]
        public string HS_TYP {
            get {
                return this._HS_TYP;
            }
            set {
                this._HS_TYP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fOBJ")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HS_OBJ", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=487, Offset2=974)]
        public string HS_OBJ {
            get {
                return this._HS_OBJ;
            }
            set {
                this._HS_OBJ = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fDIR")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HS_DIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=517, Offset2=1034)]
        public string HS_DIR {
            get {
                return this._HS_DIR;
            }
            set {
                this._HS_DIR = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fELTUID1")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HS_ELTUID1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=518, Offset2=1036)]
        public string HS_ELTUID1 {
            get {
                return this._HS_ELTUID1;
            }
            set {
                this._HS_ELTUID1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HS_--5fELTUID2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HS_ELTUID2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=543, Offset2=1086)]
        public string HS_ELTUID2 {
            get {
                return this._HS_ELTUID2;
            }
            set {
                this._HS_ELTUID2 = value;
            }
        }
        
        /// <summary>
        /// HPLEVEL follows HS_ELTUID2 at 543 + 25 = 568 and takes one byte.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HPLEVEL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HPLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=568, Offset2=1136)]
        public string HPLEVEL {
            get {
                return this._HPLEVEL;
            }
            set {
                this._HPLEVEL = value;
            }
        }
        
        /// <summary>
        /// NODEID is an eight-character NUM field held as a string, spanning 569 to 576, so COND_NR
        /// starts at 577. Any numeric use needs a parse by the caller.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NODEID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NODEID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=8, Length2=16, Offset=569, Offset2=1138)]
        public string NODEID {
            get {
                return this._NODEID;
            }
            set {
                this._NODEID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("COND_--5fNR")]
        [SAP.Connector.RfcFieldAttribute(AbapName="COND_NR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=577, Offset2=1154)]
        public string COND_NR {
            get {
                return this._COND_NR;
            }
            set {
                this._COND_NR = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("CONTAINS_--5fKYF")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CONTAINS_KYF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=581, Offset2=1162)]
        public string CONTAINS_KYF {
            get {
                return this._CONTAINS_KYF;
            }
            set {
                this._CONTAINS_KYF = value;
            }
        }
        
        /// <summary>
        /// GISTP is a one-character NUM field kept as a string, not an int. GISATTRINM follows at
        /// 583 and takes 30 bytes.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("GISTP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="GISTP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=582, Offset2=1164)]
        public string GISTP {
            get {
                return this._GISTP;
            }
            set {
                this._GISTP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("GISATTRINM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="GISATTRINM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=583, Offset2=1166)]
        public string GISATTRINM {
            get {
                return this._GISATTRINM;
            }
            set {
                this._GISATTRINM = value;
            }
        }
        
        /// <summary>
        /// ACTIVE_SELECTION, ACTIVE_CONDITION and HRY_NODE_POSIT are one-character flags at 613,
        /// 614 and 615, right after GISATTRINM's 583 + 30.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ACTIVE_--5fSELECTION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ACTIVE_SELECTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=613, Offset2=1226)]
        public string ACTIVE_SELECTION {
            get {
                return this._ACTIVE_SELECTION;
            }
            set {
                this._ACTIVE_SELECTION = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ACTIVE_--5fCONDITION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ACTIVE_CONDITION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=614, Offset2=1228)]
        public string ACTIVE_CONDITION {
            get {
                return this._ACTIVE_CONDITION;
            }
            set {
                this._ACTIVE_CONDITION = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HRY_--5fNODE_--5fPOSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HRY_NODE_POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=615, Offset2=1230)]
        public string HRY_NODE_POSIT {
            get {
                return this._HRY_NODE_POSIT;
            }
            set {
                this._HRY_NODE_POSIT = value;
            }
        }
        
        /// <summary>
        /// HIENMFLAG, VERSIONFLAG and DATETOFLAG are one-character NUM fields at 616, 617 and 618.
        /// As strings they read null when never set, not "0".
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIENMFLAG")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HIENMFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=616, Offset2=1232)]
        public string HIENMFLAG {
            get {
                return this._HIENMFLAG;
            }
            set {
                this._HIENMFLAG = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("VERSIONFLAG")]
        [SAP.Connector.RfcFieldAttribute(AbapName="VERSIONFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=617, Offset2=1234)]
        public string VERSIONFLAG {
            get {
                return this._VERSIONFLAG;
            }
            set {
                this._VERSIONFLAG = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("DATETOFLAG")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DATETOFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=618, Offset2=1236)]
        public string DATETOFLAG {
            get {
                return this._DATETOFLAG;
            }
            set {
                this._DATETOFLAG = value;
            }
        }
        
        /// <summary>
        /// FLAT_POSIT is a 4-byte integer with Length 4 in both layouts. DATETOFLAG ends at 619 and
        /// 1238, yet this field starts at 620 and 1240, the next multiples of 4. One padding byte,
        /// or two in the wider layout, therefore lies between them, and moving this field would
        /// need the alignment recomputed.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fPOSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAT_POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=620, Offset2=1240)]
        public int FLAT_POSIT {
            // Returns 0 when never assigned; an int cannot be null, unlike the string properties.
            get {
                return this._FLAT_POSIT;
            }
            set {
                this._FLAT_POSIT = value;
            }
        }
        
        /// <summary>
        /// From here the two layouts stop being exact doubles. FLAT_POSIT took 4 bytes in both, so
        /// Offset2 1244 is 4 short of 2 × 624.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fPOSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAT_S_POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=624, Offset2=1244)]
        public int FLAT_S_POSIT {
            get {
                return this._FLAT_S_POSIT;
            }
            set {
                this._FLAT_S_POSIT = value;
            }
        }
        
        /// <summary>
        /// After both integers the gap is 8: 2 × 628 = 1256, but Offset2 is 1248. Every later
        /// Offset2 equals twice its Offset minus 8.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fTYP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAT_S_TYP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=628, Offset2=1248)]
        public string FLAT_S_TYP {
            get {
                return this._FLAT_S_TYP;
            }
            set {
                this._FLAT_S_TYP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fDIR")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAT_S_DIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=629, Offset2=1250)]
        public string FLAT_S_DIR {
            get {
                return this._FLAT_S_DIR;
            }
            set {
                this._FLAT_S_DIR = value;
            }
        }
        
        /// <summary>
        /// ALEAFNODSP, ALEAFNODCH and SPOC are one-character flags at 630, 631 and 632, right after
        /// FLAT_S_DIR at 629.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ALEAFNODSP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ALEAFNODSP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=630, Offset2=1252)]
        public string ALEAFNODSP {
            get {
                return this._ALEAFNODSP;
            }
            set {
                this._ALEAFNODSP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ALEAFNODCH")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ALEAFNODCH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=631, Offset2=1254)]
        public string ALEAFNODCH {
            get {
                return this._ALEAFNODCH;
            }
            set {
                this._ALEAFNODCH = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("SPOC")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SPOC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=632, Offset2=1256)]
        public string SPOC {
            get {
                return this._SPOC;
            }
            set {
                this._SPOC = value;
            }
        }
        
        /// <summary>
        /// ELTUID spans 633 to 657, or 1258 to 1307 in the wider layout, so MA_S_OBJ begins at 658
        /// and 1308.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ELTUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=633, Offset2=1258)]
        public string ELTUID {
            get {
                return this._ELTUID;
            }
            set {
                this._ELTUID = value;
            }
        }
        
        /// <summary>
        /// MA_S_OBJ, FLAG2, THJT, FLAG4 and MA_S_DIR are five 70-character fields back to back.
        /// Each adds 70 to the first layout and 140 to the second, giving offsets 658, 728, 798,
        /// 868 and 938.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fOBJ")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_S_OBJ", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=658, Offset2=1308)]
        public string MA_S_OBJ {
            get {
                return this._MA_S_OBJ;
            }
            set {
                this._MA_S_OBJ = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("FLAG2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAG2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=728, Offset2=1448)]
        public string FLAG2 {
            get {
                return this._FLAG2;
            }
            set {
                this._FLAG2 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("THJT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="THJT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=798, Offset2=1588)]
        public string THJT {
            get {
                return this._THJT;
            }
            set {
                this._THJT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("FLAG4")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FLAG4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=868, Offset2=1728)]
        public string FLAG4 {
            get {
                return this._FLAG4;
            }
            set {
                this._FLAG4 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fDIR")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_S_DIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=938, Offset2=1868)]
        public string MA_S_DIR {
            get {
                return this._MA_S_DIR;
            }
            set {
                this._MA_S_DIR = value;
            }
        }
        
        /// <summary>
        /// MA_ACTIVE starts at 938 + 70 = 1008 and 1868 + 140 = 2008.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fACTIVE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_ACTIVE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1008, Offset2=2008)]
        public string MA_ACTIVE {
            get {
                return this._MA_ACTIVE;
            }
            set {
                this._MA_ACTIVE = value;
            }
        }
        
        /// <summary>
        /// MA_POSIT is a four-character NUM string at 1009 to 1012, so SELECTION_TYPE sits at 1013,
        /// or 2018 in the wider layout.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fPOSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=1009, Offset2=2010)]
        public string MA_POSIT {
            get {
                return this._MA_POSIT;
            }
            set {
                this._MA_POSIT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("SELECTION_--5fTYPE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SELECTION_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1013, Offset2=2018)]
        public string SELECTION_TYPE {
            get {
                return this._SELECTION_TYPE;
            }
            set {
                this._SELECTION_TYPE = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fIOBJPRSNT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_IOBJPRSNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1014, Offset2=2020)]
        public string MA_IOBJPRSNT {
            get {
                return this._MA_IOBJPRSNT;
            }
            set {
                this._MA_IOBJPRSNT = value;
            }
        }
        
        /// <summary>
        /// MA_S_TYP is the last field: 1015 + 1 = 1016 and 2022 + 2 = 2024, matching the Length and
        /// Length2 on the class, so the fields fill both layouts with no trailing gap. Adding a
        /// field means raising those totals as well.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fS_--5fTYP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MA_S_TYP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1015, Offset2=2022)]
        public string MA_S_TYP {
            get {
                return this._MA_S_TYP;
            }
            set {
                this._MA_S_TYP = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of RRX_DIM rows built on SAP.Connector.SAPTable. Each member below delegates to
    /// the base class's List and adds only the cast to or from RRX_DIM.
    /// </summary>
    [global::System.Serializable()]
    public class RRX_DIMTable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// Overrides the base hook that reports the row type. It and CreateNewRow must name the
        /// same class, RRX_DIM, or rows built by the base would not match the indexer's cast.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RRX_DIM);
        }
        
        /// <summary>
        /// Returns a fresh RRX_DIM whose string fields are null and int fields 0. This method does
        /// not add it to the table.
        /// </summary>
        public override object CreateNewRow() {
            return new RRX_DIM();
        }
        
        /// <summary>
        /// Gives index-based access to rows in list order, from 0 up to one less than the row
        /// count.
        /// </summary>
        public RRX_DIM this[int index] {
            get {
                // Casts the stored item back to RRX_DIM. An entry that is not an RRX_DIM makes the
                // cast throw, while a null entry comes back as null.
                return ((RRX_DIM)(base.List[index]));
            }
            set {
                // Replaces the row at index. The typed signature means only RRX_DIM values, or
                // null, pass through here.
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Appends at the end of the list.
        /// </summary>
        public int Add(RRX_DIM value)
        {
            // Returns the position the list reports for the new row, which is the row count before
            // the call.
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Places value at index and shifts that row and all after it up by one; an index equal to
        /// the count appends.
        /// </summary>
        public void Insert(int index, RRX_DIM value)
        {
             base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Returns the first position holding a row equal to value by the list's equality check, or
        /// -1 when none does.
        /// </summary>
        public int IndexOf(RRX_DIM value)
        {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// True exactly when the list finds a row equal to value, using the same equality check as
        /// IndexOf.
        /// </summary>
        public bool Contains(RRX_DIM value)
        {
            return base.List.Contains(value);
        }

        /// <summary>
        /// Removes the first row the list considers equal to value; later rows shift down by one.
        /// </summary>
        public void Remove(RRX_DIM value)
        {
             base.List.Remove(value);
        }
        
        /// <summary>
        /// Copies all rows into array starting at index through the list's ICollection interface.
        /// The array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RRX_DIM[] array, int index)
        {
             ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
#pragma warning restore 1591
