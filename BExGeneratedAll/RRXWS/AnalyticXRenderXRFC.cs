/*
 * Defines the row and table types that carry records between .NET code and SAP function modules
 * through SAP.Connector: renderers, renderer attributes, attribute dependencies and value-help
 * lists. Each SAPStructure subclass maps its public string or integer properties onto a
 * fixed-width record, where RfcFieldAttribute gives each field's byte offset and length. There are
 * two layouts: the second (Offset2, Length2) takes two bytes for every character, while a
 * four-byte integer keeps its size. Each SAPTable subclass is a typed list of one structure type.
 * XmlElementAttribute with Unqualified form writes each property as an XML element without a
 * namespace prefix.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System.Xml.Serialization;
    using System.Xml.Schema;
    using System.Web.Services;
    using System;
    using SAP.Connector;
    
    
    /// <summary>
    /// Length 559 is where the last field, OD_TYPE, ends (offset 557 plus length 2); Length2 1118
    /// is 1114 plus 4, twice the first layout because every field here is character or digit text.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRXWS_ATTRIBUTE", Length=559, Length2=1118)]
    [Serializable()]
    public class RRXWS_ATTRIBUTE : SAPStructure {
        
        /// <summary>
        /// Backing fields start out null and are changed only through the matching property
        /// setters.
        /// </summary>
        private System.String _REN_NAME;
        
        private System.String _ATR_NAME;
        
        private System.String _ATR_TYP;
        
        private System.String _CAPTION;
        
        private System.String _DESCRIPTION;
        
        private System.String _CHR_MAX_LEN;
        
        private System.String _MANDATORY;
        
        private System.String _VALUE;
        
        private System.String _POSN;
        
        private System.String _MULTI_SELECT;
        
        private System.String _F4TYPE;
        
        private System.String _F4DOMAIN;
        
        private System.String _SELECT_FROM_LIST;
        
        private System.String _F1_HELP;
        
        private System.String _OD_TYPE;

       /// <summary>
       /// Offsets run without gaps in this structure: each field starts where the one before it
       /// ends, so REN_NAME covers bytes 0–29 and ATR_NAME starts at 30 (60 in the two-byte
       /// layout).
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="REN_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_NAME { 
                   get { return this._REN_NAME; }
                   set { this._REN_NAME = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_NAME { 
                   get { return this._ATR_NAME; }
                   set { this._ATR_NAME = value; } }

       /// <summary>
       /// ATR_TYP starts at 60 = 30 + 30, after the two 30-character name fields.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=60, Offset2=120)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_TYP { 
                   get { return this._ATR_TYP; }
                   set { this._ATR_TYP = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=70, Offset2=140)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CAPTION { 
                   get { return this._CAPTION; }
                   set { this._CAPTION = value; } }

       /// <summary>
       /// DESCRIPTION holds up to 132 characters and ends at byte 262, where CHR_MAX_LEN begins.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="DESCRIPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=130, Offset2=260)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String DESCRIPTION { 
                   get { return this._DESCRIPTION; }
                   set { this._DESCRIPTION = value; } }

       /// <summary>
       /// RFCTYPE_NUM is a digit-only character field held here as a string, so a length of 3 holds
       /// at most "999"; callers parse it themselves if they need a number.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="CHR_MAX_LEN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=262, Offset2=524)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CHR_MAX_LEN { 
                   get { return this._CHR_MAX_LEN; }
                   set { this._CHR_MAX_LEN = value; } }

       /// <summary>
       /// A one-character field; its meaning rests with the values the calling code or the remote
       /// function puts in it.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="MANDATORY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=265, Offset2=530)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String MANDATORY { 
                   get { return this._MANDATORY; }
                   set { this._MANDATORY = value; } }

       /// <summary>
       /// VALUE is the widest field (250 characters) and ends at byte 516, the full length of
       /// RRXWS_RENDER_ATR.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=250, Length2=500, Offset=266, Offset2=532)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String VALUE { 
                   get { return this._VALUE; }
                   set { this._VALUE = value; } }

       /// <summary>
       /// POSN is a six-digit NUM string starting at 516 (1032 in the two-byte layout); like
       /// CHR_MAX_LEN, it is not an integer.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="POSN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=516, Offset2=1032)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String POSN { 
                   get { return this._POSN; }
                   set { this._POSN = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="MULTI_SELECT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=522, Offset2=1044)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String MULTI_SELECT { 
                   get { return this._MULTI_SELECT; }
                   set { this._MULTI_SELECT = value; } }

       /// <summary>
       /// F4TYPE (2 characters at 523) and F4DOMAIN (30 characters at 525) together end at 555,
       /// where the three one-character flags begin.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="F4TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=523, Offset2=1046)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String F4TYPE { 
                   get { return this._F4TYPE; }
                   set { this._F4TYPE = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="F4DOMAIN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=525, Offset2=1050)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String F4DOMAIN { 
                   get { return this._F4DOMAIN; }
                   set { this._F4DOMAIN = value; } }

       /// <summary>
       /// SELECT_FROM_LIST, F1_HELP at 556 and OD_TYPE at 557 pack the record's tail.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="SELECT_FROM_LIST", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=555, Offset2=1110)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String SELECT_FROM_LIST { 
                   get { return this._SELECT_FROM_LIST; }
                   set { this._SELECT_FROM_LIST = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="F1_HELP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=556, Offset2=1112)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String F1_HELP { 
                   get { return this._F1_HELP; }
                   set { this._F1_HELP = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="OD_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=557, Offset2=1114)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String OD_TYPE { 
                   get { return this._OD_TYPE; }
                   set { this._OD_TYPE = value; } }
    }
    
    /// <summary>
    /// Typed list of RRXWS_ATTRIBUTE rows built on SAPTable; every member passes through to the
    /// base List, so ordering and indexes are those of that list.
    /// </summary>
    [Serializable()]
    public class RRXWS_ATTRIBUTETable : SAPTable {
        
        /// <summary>
        /// Reports the row type so the SAPTable base knows which structure each row holds.
        /// </summary>
        public override Type GetElementType() {
            return typeof(RRXWS_ATTRIBUTE);
        }
        
        /// <summary>
        /// Returns a fresh row whose fields are all null, of the same type GetElementType reports.
        /// </summary>
        public override object CreateNewRow() {
            return new RRXWS_ATTRIBUTE();
        }
        
        /// <summary>
        /// The getter casts the stored object to RRXWS_ATTRIBUTE, so an object of another type in
        /// the underlying List fails here on read; the setter replaces the row at an existing
        /// index.
        /// </summary>
        public RRXWS_ATTRIBUTE this[int index] {
            get { return ((RRXWS_ATTRIBUTE)(List[index])); }
            set { List[index] = value; }
        }
        
        /// <summary>
        /// Appends at the end and returns the new row's position, which is the old count.
        /// </summary>
        public int Add(RRXWS_ATTRIBUTE value) {
            return List.Add(value);
        }
        
        /// <summary>
        /// Inserts before the given position and shifts later rows up by one; an index equal to the
        /// count appends.
        /// </summary>
        public void Insert(int index, RRXWS_ATTRIBUTE value) {
            List.Insert(index, value);
        }
        
        /// <summary>
        /// Returns the position of the first matching row, or -1 when none matches.
        /// </summary>
        public int IndexOf(RRXWS_ATTRIBUTE value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXWS_ATTRIBUTE value) {
            return List.Contains(value);
        }
        
        /// <summary>
        /// Removes only the first matching row; later duplicates stay in the list.
        /// </summary>
        public void Remove(RRXWS_ATTRIBUTE value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies every row into the array starting at the given array position, so the array needs
        /// room for index plus count elements.
        /// </summary>
        public void CopyTo(RRXWS_ATTRIBUTE[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Length 516 equals the end of VALUE (266 + 250), and Length2 1032 doubles it.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRXWS_RENDER_ATR", Length=516, Length2=1032)]
    [Serializable()]
    public class RRXWS_RENDER_ATR : SAPStructure {
        
        private System.String _REN_NAME;
        
        private System.String _ATR_NAME;
        
        private System.String _ATR_TYP;
        
        private System.String _CAPTION;
        
        private System.String _DESCRIPTION;
        
        private System.String _CHR_MAX_LEN;
        
        private System.String _MANDATORY;
        
        private System.String _VALUE;

       [SAP.Connector.RfcFieldAttribute(AbapName="REN_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_NAME { 
                   get { return this._REN_NAME; }
                   set { this._REN_NAME = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_NAME { 
                   get { return this._ATR_NAME; }
                   set { this._ATR_NAME = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=60, Offset2=120)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_TYP { 
                   get { return this._ATR_TYP; }
                   set { this._ATR_TYP = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=70, Offset2=140)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CAPTION { 
                   get { return this._CAPTION; }
                   set { this._CAPTION = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="DESCRIPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=130, Offset2=260)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String DESCRIPTION { 
                   get { return this._DESCRIPTION; }
                   set { this._DESCRIPTION = value; } }

       /// <summary>
       /// As in RRXWS_ATTRIBUTE, CHR_MAX_LEN is a three-digit NUM string, not an integer.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="CHR_MAX_LEN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=262, Offset2=524)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CHR_MAX_LEN { 
                   get { return this._CHR_MAX_LEN; }
                   set { this._CHR_MAX_LEN = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="MANDATORY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=265, Offset2=530)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String MANDATORY { 
                   get { return this._MANDATORY; }
                   set { this._MANDATORY = value; } }

       /// <summary>
       /// VALUE ends the record at byte 516.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=250, Length2=500, Offset=266, Offset2=532)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String VALUE { 
                   get { return this._VALUE; }
                   set { this._VALUE = value; } }
    }
    
    /// <summary>
    /// Typed list of RRXWS_RENDER_ATR rows, with the same pass-through members as
    /// RRXWS_ATTRIBUTETable.
    /// </summary>
    [Serializable()]
    public class RRXWS_RENDER_ATRTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RRXWS_RENDER_ATR);
        }
        
        public override object CreateNewRow() {
            return new RRXWS_RENDER_ATR();
        }
        
        public RRXWS_RENDER_ATR this[int index] {
            get { return ((RRXWS_RENDER_ATR)(List[index])); }
            set { List[index] = value; }
        }
        
        public int Add(RRXWS_RENDER_ATR value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RRXWS_RENDER_ATR value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRXWS_RENDER_ATR value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXWS_RENDER_ATR value) {
            return List.Contains(value);
        }
        
        public void Remove(RRXWS_RENDER_ATR value) {
            List.Remove(value);
        }
        
        public void CopyTo(RRXWS_RENDER_ATR[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Length 361 is where PREVIEW_GIF ends (301 + 60); Length2 722 doubles it.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRXWS_RENDERER", Length=361, Length2=722)]
    [Serializable()]
    public class RRXWS_RENDERER : SAPStructure {
        
        private System.String _REN_NAME;
        
        private System.String _REN_CLASS;
        
        private System.String _CAPTION;
        
        private System.String _DESCRIPTION;
        
        private System.String _REN_TYPE;
        
        private System.String _REN_ICONID;
        
        private System.String _WITH_DATABIND;
        
        private System.String _POSN;
        
        private System.String _ICON_GIF;
        
        private System.String _PREVIEW_GIF;

       [SAP.Connector.RfcFieldAttribute(AbapName="REN_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_NAME { 
                   get { return this._REN_NAME; }
                   set { this._REN_NAME = value; } }

       /// <summary>
       /// REN_CLASS is only 6 characters, so CAPTION starts at 36 rather than at 60 as in the
       /// attribute structures.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="REN_CLASS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=6, Length2=12, Offset=30, Offset2=60)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_CLASS { 
                   get { return this._REN_CLASS; }
                   set { this._REN_CLASS = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=36, Offset2=72)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CAPTION { 
                   get { return this._CAPTION; }
                   set { this._CAPTION = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="DESCRIPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=96, Offset2=192)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String DESCRIPTION { 
                   get { return this._DESCRIPTION; }
                   set { this._DESCRIPTION = value; } }

       /// <summary>
       /// REN_TYPE is a two-digit NUM string at 228, right after DESCRIPTION (96 + 132).
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="REN_TYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=228, Offset2=456)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_TYPE { 
                   get { return this._REN_TYPE; }
                   set { this._REN_TYPE = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="REN_ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=230, Offset2=460)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_ICONID { 
                   get { return this._REN_ICONID; }
                   set { this._REN_ICONID = value; } }

       /// <summary>
       /// A one-character flag at 234, between REN_ICONID (4 characters at 230) and POSN.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="WITH_DATABIND", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=234, Offset2=468)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String WITH_DATABIND { 
                   get { return this._WITH_DATABIND; }
                   set { this._WITH_DATABIND = value; } }

       /// <summary>
       /// POSN is a six-digit NUM string, as in RRXWS_ATTRIBUTE, but here it starts at 235.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="POSN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=235, Offset2=470)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String POSN { 
                   get { return this._POSN; }
                   set { this._POSN = value; } }

       /// <summary>
       /// ICON_GIF and PREVIEW_GIF are both 60-character text fields, at 241 and 301.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="ICON_GIF", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=241, Offset2=482)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ICON_GIF { 
                   get { return this._ICON_GIF; }
                   set { this._ICON_GIF = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="PREVIEW_GIF", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=301, Offset2=602)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String PREVIEW_GIF { 
                   get { return this._PREVIEW_GIF; }
                   set { this._PREVIEW_GIF = value; } }
    }
    
    /// <summary>
    /// Length 229 is where POSN ends (223 + 6), and Length2 458 doubles it.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRXWS_RENDERER_DEP", Length=229, Length2=458)]
    [Serializable()]
    public class RRXWS_RENDERER_DEP : SAPStructure {
        
        private System.String _REN_NAME;
        
        private System.String _ATR_NAME;
        
        private System.String _ATR_VALUE;
        
        private System.String _DEP_ATR_NAME;
        
        private System.String _DEP_TYPE;
        
        private System.String _POSN;

       [SAP.Connector.RfcFieldAttribute(AbapName="REN_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String REN_NAME { 
                   get { return this._REN_NAME; }
                   set { this._REN_NAME = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_NAME { 
                   get { return this._ATR_NAME; }
                   set { this._ATR_NAME = value; } }

       /// <summary>
       /// ATR_VALUE holds 132 characters, narrower than the 250-character VALUE fields of the
       /// attribute rows, so longer text does not fit here.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="ATR_VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=60, Offset2=120)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ATR_VALUE { 
                   get { return this._ATR_VALUE; }
                   set { this._ATR_VALUE = value; } }

       /// <summary>
       /// DEP_ATR_NAME starts at 192 = 60 + 132, right after ATR_VALUE.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="DEP_ATR_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=192, Offset2=384)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String DEP_ATR_NAME { 
                   get { return this._DEP_ATR_NAME; }
                   set { this._DEP_ATR_NAME = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="DEP_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=222, Offset2=444)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String DEP_TYPE { 
                   get { return this._DEP_TYPE; }
                   set { this._DEP_TYPE = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="POSN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=223, Offset2=446)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String POSN { 
                   get { return this._POSN; }
                   set { this._POSN = value; } }
    }
    
    /// <summary>
    /// Typed list of RRXWS_RENDERER_DEP rows; members pass straight through to the base List.
    /// </summary>
    [Serializable()]
    public class RRXWS_RENDERER_DEPTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RRXWS_RENDERER_DEP);
        }
        
        public override object CreateNewRow() {
            return new RRXWS_RENDERER_DEP();
        }
        
        public RRXWS_RENDERER_DEP this[int index] {
            get { return ((RRXWS_RENDERER_DEP)(List[index])); }
            set { List[index] = value; }
        }
        
        public int Add(RRXWS_RENDERER_DEP value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RRXWS_RENDERER_DEP value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRXWS_RENDERER_DEP value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXWS_RENDERER_DEP value) {
            return List.Contains(value);
        }
        
        public void Remove(RRXWS_RENDERER_DEP value) {
            List.Remove(value);
        }
        
        public void CopyTo(RRXWS_RENDERER_DEP[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Typed list of RRXWS_RENDERER rows, with the same pass-through members as the other table
    /// classes.
    /// </summary>
    [Serializable()]
    public class RRXWS_RENDERERTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RRXWS_RENDERER);
        }
        
        public override object CreateNewRow() {
            return new RRXWS_RENDERER();
        }
        
        public RRXWS_RENDERER this[int index] {
            get { return ((RRXWS_RENDERER)(List[index])); }
            set { List[index] = value; }
        }
        
        public int Add(RRXWS_RENDERER value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RRXWS_RENDERER value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRXWS_RENDERER value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXWS_RENDERER value) {
            return List.Contains(value);
        }
        
        public void Remove(RRXWS_RENDERER value) {
            List.Remove(value);
        }
        
        public void CopyTo(RRXWS_RENDERER[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// TEXT ends at 374 (314 + 60), yet Length is 376, a multiple of four; Length2 744 is exactly
    /// where TEXT ends in the two-byte layout. So neither length can be rebuilt by doubling or by
    /// adding up field widths.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRXWS_S_F4_LIST", Length=376, Length2=744)]
    [Serializable()]
    public class RRXWS_S_F4_LIST : SAPStructure {
        
        private System.String _ITEM;
        
        private System.String _PARAMETER;
        
        /// <summary>
        /// An Int32 backing field, so an unset INDEX reads as 0, unlike the string fields, which
        /// read as null.
        /// </summary>
        private System.Int32 _INDEX;
        
        private System.String _VALUE;
        
        private System.String _TEXT;

       [SAP.Connector.RfcFieldAttribute(AbapName="ITEM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String ITEM { 
                   get { return this._ITEM; }
                   set { this._ITEM = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="PARAMETER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String PARAMETER { 
                   get { return this._PARAMETER; }
                   set { this._PARAMETER = value; } }

       /// <summary>
       /// RFCTYPE_INT takes 4 bytes in both layouts, so from here on Offset2 is no longer twice
       /// Offset: VALUE sits at 64 and 124, not 128.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="INDEX", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=60, Offset2=120)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.Int32 INDEX { 
                   get { return this._INDEX; }
                   set { this._INDEX = value; } }

       /// <summary>
       /// VALUE follows INDEX at 64 = 60 + 4 in the first layout and 124 = 120 + 4 in the second.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=250, Length2=500, Offset=64, Offset2=124)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String VALUE { 
                   get { return this._VALUE; }
                   set { this._VALUE = value; } }

       /// <summary>
       /// TEXT starts at 314 = 64 + 250 and at 624 = 124 + 500.
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=314, Offset2=624)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String TEXT { 
                   get { return this._TEXT; }
                   set { this._TEXT = value; } }
    }
    
    /// <summary>
    /// Typed list of RRXWS_S_F4_LIST rows; the indexer casts each stored object back to that type.
    /// </summary>
    [Serializable()]
    public class RRXWS_S_F4_LISTTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RRXWS_S_F4_LIST);
        }
        
        public override object CreateNewRow() {
            return new RRXWS_S_F4_LIST();
        }
        
        public RRXWS_S_F4_LIST this[int index] {
            get { return ((RRXWS_S_F4_LIST)(List[index])); }
            set { List[index] = value; }
        }
        
        public int Add(RRXWS_S_F4_LIST value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RRXWS_S_F4_LIST value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRXWS_S_F4_LIST value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXWS_S_F4_LIST value) {
            return List.Contains(value);
        }
        
        public void Remove(RRXWS_S_F4_LIST value) {
            List.Remove(value);
        }
        
        public void CopyTo(RRXWS_S_F4_LIST[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Two 60-character fields with no gap: Length 120 and Length2 240.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSWEBPUB_S_ATR_F4", Length=120, Length2=240)]
    [Serializable()]
    public class RSWEBPUB_S_ATR_F4 : SAPStructure {
        
        private System.String _CHAVL;
        
        private System.String _TEXT;

       /// <summary>
       /// CHAVL covers bytes 0–59, so TEXT starts at 60 (120 in the two-byte layout).
       /// </summary>
       [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String CHAVL { 
                   get { return this._CHAVL; }
                   set { this._CHAVL = value; } }

       [SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
       [System.Xml.Serialization.XmlElementAttribute(Form = XmlSchemaForm.Unqualified)]
       public System.String TEXT { 
                   get { return this._TEXT; }
                   set { this._TEXT = value; } }
    }
}
