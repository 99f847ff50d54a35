/*
 * Maps one flat ABAP structure onto a .NET class so it can be sent over RFC and written as XML.
 * Each private field backs a get/set property. The property's RfcField attribute gives the ABAP
 * name, RFC type, byte length and byte offset for both a narrow and a wide layout, and its
 * XmlElement attribute gives the unqualified element name used by XmlSerializer. The properties
 * share no state, do no checks and need no call order. The layout lives only in the attribute
 * numbers, and each field must start where the previous one ends, plus any alignment gap, so the
 * last field reaches the class lengths of 248 and 472.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    
    
    /// <summary>
    /// Header of a stored reporting item, 248 bytes or 472. Integer and packed fields keep one
    /// width in both layouts while character fields double, so offsets cannot be derived by halving
    /// or doubling.
    /// </summary>
    [RfcStructure(AbapName="RSDT_X_BITMHEAD", Length=248, Length2=472)]
    [Serializable()]
    public class RSDT_X_BITMHEAD : SAPStructure {
        
        /// <summary>
        /// Backing fields are reached only through their properties. String fields stay null until
        /// they are set, because nothing here gives them a default.
        /// </summary>
        private string _OBJID;
        
        private string _OBJVERS;
        
        /// <summary>
        /// An unset _VERSION reads as 0, which cannot be told apart from a stored 0.
        /// </summary>
        private int _VERSION;
        
        private string _TYPE;
        
        private string _REN_NAME;
        
        private string _CHART_TYPE;
        
        private string _UPGRADE_DONE;
        
        private string _WORKBOOKID;
        
        private string _OLDITEMID;
        
        private string _BOOKMARK_COMP;
        
        private string _BCTCOMP;
        
        private string _TSTPNM;
        
        /// <summary>
        /// Both decimal backing fields, _TIMESTMP and _CONTTIMESTMP, start at 0m.
        /// </summary>
        private decimal _TIMESTMP;
        
        private string _OBJSTAT;
        
        private string _CONTREL;
        
        private decimal _CONTTIMESTMP;
        
        private string _OWNER;
        
        private string _BWAPPL;
        
        private string _TXTLG;
        
        /// <summary>
        /// OBJID fills bytes 0 to 29 in the narrow layout and 0 to 59 in the wide one. Every
        /// character field's wide length is twice its narrow length, here 30 and 60.
        /// </summary>
        [RfcField(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElementAttribute("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJID {
            get {
                return this._OBJID;
            }
            set {
                // The setter neither trims nor pads. A value longer than 30 characters is kept
                // here unchanged, and only the attribute length states the field's width.
                this._OBJID = value;
            }
        }
        
        /// <summary>
        /// OBJVERS ends at 31 in the narrow layout and at 62 in the wide one. That leaves one byte
        /// or two bytes of gap before the integer that follows.
        /// </summary>
        [RfcField(AbapName="OBJVERS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElementAttribute("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS {
            get {
                return this._OBJVERS;
            }
            set {
                this._OBJVERS = value;
            }
        }
        
        /// <summary>
        /// VERSION starts at 32, not 31, after the one-byte OBJVERS at 30. The byte at 31 is
        /// padding that aligns the four-byte integer, and in the wide layout it sits at 64.
        /// </summary>
        [RfcField(AbapName="VERSION", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=32, Offset2=64)]
        [XmlElementAttribute("VERSION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int VERSION {
            // The getter returns the stored int with no conversion. Its width stays 4 in both
            // layouts, so only its offset changes between them.
            get {
                return this._VERSION;
            }
            set {
                this._VERSION = value;
            }
        }
        
        /// <summary>
        /// TYPE and CHART_TYPE are two-digit numeric-text fields kept as strings so leading zeros
        /// survive.
        /// </summary>
        [RfcField(AbapName="TYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=36, Offset2=68)]
        [XmlElementAttribute("TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TYPE {
            get {
                return this._TYPE;
            }
            set {
                // Nothing here parses or checks the text. Any string is accepted, including one
                // that is not numeric or is longer than the two declared digits.
                this._TYPE = value;
            }
        }
        
        /// <summary>
        /// REN_NAME follows TYPE with no gap, at 36 + 2 = 38 narrow and 68 + 4 = 72 wide, because
        /// character fields need no alignment.
        /// </summary>
        [RfcField(AbapName="REN_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=38, Offset2=72)]
        [XmlElementAttribute("REN_NAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REN_NAME {
            get {
                return this._REN_NAME;
            }
            set {
                this._REN_NAME = value;
            }
        }
        
        /// <summary>
        /// CHART_TYPE starts where REN_NAME ends: 38 + 30 = 68 in the narrow layout and 72 + 60 =
        /// 132 in the wide one.
        /// </summary>
        [RfcField(AbapName="CHART_TYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=68, Offset2=132)]
        [XmlElementAttribute("CHART_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHART_TYPE {
            get {
                return this._CHART_TYPE;
            }
            set {
                this._CHART_TYPE = value;
            }
        }
        
        /// <summary>
        /// UPGRADE_DONE is one character at 70, or two bytes at 136 in the wide layout. It takes
        /// the two bytes right after CHART_TYPE's 68 + 2 and 132 + 4.
        /// </summary>
        [RfcField(AbapName="UPGRADE_DONE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=70, Offset2=136)]
        [XmlElementAttribute("UPGRADE_DONE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string UPGRADE_DONE {
            get {
                return this._UPGRADE_DONE;
            }
            set {
                this._UPGRADE_DONE = value;
            }
        }
        
        /// <summary>
        /// WORKBOOKID starts at the odd offset 71 in the narrow layout, which shows that character
        /// fields may sit on any byte. In the wide layout it starts at 136 + 2 = 138.
        /// </summary>
        [RfcField(AbapName="WORKBOOKID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=71, Offset2=138)]
        [XmlElementAttribute("WORKBOOKID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WORKBOOKID {
            get {
                return this._WORKBOOKID;
            }
            set {
                this._WORKBOOKID = value;
            }
        }
        
        /// <summary>
        /// OLDITEMID begins at 71 + 25 = 96 narrow and 138 + 50 = 188 wide.
        /// </summary>
        [RfcField(AbapName="OLDITEMID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=96, Offset2=188)]
        [XmlElementAttribute("OLDITEMID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OLDITEMID {
            get {
                return this._OLDITEMID;
            }
            set {
                this._OLDITEMID = value;
            }
        }
        
        /// <summary>
        /// BOOKMARK_COMP takes one character at 96 + 20 = 116, or two bytes at 188 + 40 = 228.
        /// </summary>
        [RfcField(AbapName="BOOKMARK_COMP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=116, Offset2=228)]
        [XmlElementAttribute("BOOKMARK_COMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BOOKMARK_COMP {
            get {
                return this._BOOKMARK_COMP;
            }
            set {
                this._BOOKMARK_COMP = value;
            }
        }
        
        /// <summary>
        /// BCTCOMP begins at 117 narrow and at 228 + 2 = 230 wide.
        /// </summary>
        [RfcField(AbapName="BCTCOMP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=117, Offset2=230)]
        [XmlElementAttribute("BCTCOMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BCTCOMP {
            get {
                return this._BCTCOMP;
            }
            set {
                this._BCTCOMP = value;
            }
        }
        
        /// <summary>
        /// TSTPNM begins at 117 + 10 = 127 and 230 + 20 = 250. It ends at 139 and 274, exactly
        /// where TIMESTMP begins.
        /// </summary>
        [RfcField(AbapName="TSTPNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=127, Offset2=250)]
        [XmlElementAttribute("TSTPNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TSTPNM {
            get {
                return this._TSTPNM;
            }
            set {
                this._TSTPNM = value;
            }
        }
        
        /// <summary>
        /// TIMESTMP is packed decimal, 8 bytes in both layouts, carried as a .NET decimal. In the
        /// wide layout it starts at 274, two bytes after TSTPNM ends at 250 + 24 = 274... its
        /// one-byte start is 139.
        /// </summary>
        [RfcField(AbapName="TIMESTMP", RfcType=RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=139, Offset2=274)]
        [XmlElementAttribute("TIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMESTMP {
            // Packed fields get no alignment gap, unlike the integer VERSION, which is why
            // TIMESTMP can start at the odd byte 139.
            get {
                return this._TIMESTMP;
            }
            set {
                this._TIMESTMP = value;
            }
        }
        
        /// <summary>
        /// OBJSTAT follows the 8-byte TIMESTMP: 139 + 8 = 147 narrow and 274 + 8 = 282 wide.
        /// </summary>
        [RfcField(AbapName="OBJSTAT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=147, Offset2=282)]
        [XmlElementAttribute("OBJSTAT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJSTAT {
            get {
                return this._OBJSTAT;
            }
            set {
                this._OBJSTAT = value;
            }
        }
        
        /// <summary>
        /// CONTREL begins at 147 + 3 = 150 and 282 + 6 = 288, so its 6 or 12 bytes end at 156 or
        /// 300.
        /// </summary>
        [RfcField(AbapName="CONTREL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=6, Length2=12, Offset=150, Offset2=288)]
        [XmlElementAttribute("CONTREL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CONTREL {
            get {
                return this._CONTREL;
            }
            set {
                this._CONTREL = value;
            }
        }
        
        /// <summary>
        /// CONTTIMESTMP is also 8-byte packed decimal. In the narrow layout it starts at 156, right
        /// after CONTREL (150 + 6). In the wide layout it starts at 300, right after 288 + 12.
        /// </summary>
        [RfcField(AbapName="CONTTIMESTMP", RfcType=RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=156, Offset2=300)]
        [XmlElementAttribute("CONTTIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal CONTTIMESTMP {
            // Like TIMESTMP, the value is returned as a plain decimal. When it was never set, it
            // reads as 0m.
            get {
                return this._CONTTIMESTMP;
            }
            set {
                this._CONTTIMESTMP = value;
            }
        }
        
        /// <summary>
        /// OWNER follows the 8-byte CONTTIMESTMP at 156 + 8 = 164 and 300 + 8 = 308.
        /// </summary>
        [RfcField(AbapName="OWNER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=164, Offset2=308)]
        [XmlElementAttribute("OWNER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OWNER {
            get {
                return this._OWNER;
            }
            set {
                this._OWNER = value;
            }
        }
        
        /// <summary>
        /// BWAPPL begins at 164 + 12 = 176 and 308 + 24 = 332. It ends at 186 and 352, where TXTLG
        /// starts.
        /// </summary>
        [RfcField(AbapName="BWAPPL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=176, Offset2=332)]
        [XmlElementAttribute("BWAPPL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BWAPPL {
            get {
                return this._BWAPPL;
            }
            set {
                this._BWAPPL = value;
            }
        }
        
        /// <summary>
        /// TXTLG is the last field: 186 + 60 = 246, padded to 248 for the integer alignment, and
        /// 352 + 120 = 472, which match the declared lengths.
        /// </summary>
        [RfcField(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=186, Offset2=352)]
        [XmlElementAttribute("TXTLG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TXTLG {
            get {
                return this._TXTLG;
            }
            set {
                // The last setter stores its value as given, like all the others. Any length limit
                // comes only from the attribute's 60 or 120.
                this._TXTLG = value;
            }
        }
    }
}
