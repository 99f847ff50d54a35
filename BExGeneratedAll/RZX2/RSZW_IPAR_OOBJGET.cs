/*
 * Maps a 238-character flat record of 22 fields, covering view, parent and object ids, object
 * type, AUTH, three one-character RES_ fields, a history length, search fields, a user name, a
 * time interval with from and to dates, parent object name and type, and an open mode, plus a
 * typed table of such records for the SAP .NET Connector. Every field is a string, including the
 * three numeric-text ones. All placement comes from the attribute offsets. The table wrapper only
 * casts and forwards to its base list.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// 238 is where the last field, OPEN_MODE at offset 237 with width 1, ends. Every field begins
    /// exactly where the one before it stops, with no gaps, and each double-width figure is twice
    /// the single one, for example 238 and 476.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_OOBJGET", Length=238, Length2=476)]
    public class RSZW_IPAR_OOBJGET : SAPStructure {
        
        /// <summary>
        /// The backing fields are null until set. Each property reads and writes its field
        /// directly, with no check on width or content.
        /// </summary>
        private string _OBJVIEW;
        
        private string _PARENTID;
        
        private string _OBJID;
        
        private string _OBJTYPE;
        
        private string _AUTH;
        
        private string _RES_AS_TREE;
        
        private string _RES_WITH_AUTH;
        
        private string _RES_WITH_PATH;
        
        private string _HISTLEN;
        
        private string _SEARCH_STRING;
        
        private string _SEARCH_IN_TEXT;
        
        private string _SEARCH_IN_KEY;
        
        private string _SEARCH_START_NODE;
        
        private string _SEARCH_CREATED;
        
        private string _SEARCH_LASTMOD;
        
        private string _USERNAME;
        
        private string _TIMEINTERVAL;
        
        private string _DATEFROMEXT;
        
        private string _DATETOEXT;
        
        private string _PARENT_OBJ_NAME;
        
        private string _PARENT_OBJ_TYPE;
        
        private string _OPEN_MODE;
        
        /// <summary>
        /// A numeric-text field two digits wide, carried as a string; its value should consist of
        /// digits and fit in two characters.
        /// </summary>
        [XmlElementAttribute("OBJVIEW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJVIEW", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=0, Offset2=0)]
        public string OBJVIEW {
            get {
                return this._OBJVIEW;
            }
            set {
                this._OBJVIEW = value;
            }
        }
        
        /// <summary>
        /// Twelve characters at offset 2, ending at 14 where OBJID starts.
        /// </summary>
        [XmlElementAttribute("PARENTID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PARENTID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=2, Offset2=4)]
        public string PARENTID {
            get {
                return this._PARENTID;
            }
            set {
                this._PARENTID = value;
            }
        }
        
        /// <summary>
        /// Forty characters from 14 to 54. This is the same width as the id in the save-check
        /// record and wider than the 30-character id of the delete, enqueue and dequeue records.
        /// </summary>
        [XmlElementAttribute("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=14, Offset2=28)]
        public string OBJID {
            get {
                return this._OBJID;
            }
            set {
                this._OBJID = value;
            }
        }
        
        /// <summary>
        /// Two characters from 54 to 56. PARENT_OBJ_TYPE near the end of the record has the same
        /// width.
        /// </summary>
        [XmlElementAttribute("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=54, Offset2=108)]
        public string OBJTYPE {
            get {
                return this._OBJTYPE;
            }
            set {
                this._OBJTYPE = value;
            }
        }
        
        /// <summary>
        /// Two characters at 56, between OBJTYPE (54 to 56) and the one-character fields that start
        /// at 58.
        /// </summary>
        [XmlElementAttribute("AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=56, Offset2=112)]
        public string AUTH {
            get {
                return this._AUTH;
            }
            set {
                this._AUTH = value;
            }
        }
        
        /// <summary>
        /// This and the next two one-character fields occupy offsets 58, 59 and 60.
        /// </summary>
        [XmlElementAttribute("RES_AS_TREE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="RES_AS_TREE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=58, Offset2=116)]
        public string RES_AS_TREE {
            get {
                return this._RES_AS_TREE;
            }
            set {
                this._RES_AS_TREE = value;
            }
        }
        
        [XmlElementAttribute("RES_WITH_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="RES_WITH_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=59, Offset2=118)]
        public string RES_WITH_AUTH {
            get {
                return this._RES_WITH_AUTH;
            }
            set {
                this._RES_WITH_AUTH = value;
            }
        }
        
        [XmlElementAttribute("RES_WITH_PATH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="RES_WITH_PATH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=60, Offset2=120)]
        public string RES_WITH_PATH {
            get {
                return this._RES_WITH_PATH;
            }
            set {
                this._RES_WITH_PATH = value;
            }
        }
        
        /// <summary>
        /// Four-digit numeric text at offset 61, so it spans 61 to 64 and the search string begins
        /// at 65.
        /// </summary>
        [XmlElementAttribute("HISTLEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="HISTLEN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=61, Offset2=122)]
        public string HISTLEN {
            get {
                return this._HISTLEN;
            }
            set {
                this._HISTLEN = value;
            }
        }
        
        /// <summary>
        /// Sixty characters from 65 to 125; the two one-character fields that follow take offsets
        /// 125 and 126.
        /// </summary>
        [XmlElementAttribute("SEARCH_STRING", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_STRING", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=65, Offset2=130)]
        public string SEARCH_STRING {
            get {
                return this._SEARCH_STRING;
            }
            set {
                this._SEARCH_STRING = value;
            }
        }
        
        [XmlElementAttribute("SEARCH_IN_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_IN_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=125, Offset2=250)]
        public string SEARCH_IN_TEXT {
            get {
                return this._SEARCH_IN_TEXT;
            }
            set {
                this._SEARCH_IN_TEXT = value;
            }
        }
        
        [XmlElementAttribute("SEARCH_IN_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_IN_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=126, Offset2=252)]
        public string SEARCH_IN_KEY {
            get {
                return this._SEARCH_IN_KEY;
            }
            set {
                this._SEARCH_IN_KEY = value;
            }
        }
        
        /// <summary>
        /// Twelve characters at 127, ending at 139, where the two one-character fields at 139 and
        /// 140 begin.
        /// </summary>
        [XmlElementAttribute("SEARCH_START_NODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_START_NODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=127, Offset2=254)]
        public string SEARCH_START_NODE {
            get {
                return this._SEARCH_START_NODE;
            }
            set {
                this._SEARCH_START_NODE = value;
            }
        }
        
        [XmlElementAttribute("SEARCH_CREATED", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_CREATED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=139, Offset2=278)]
        public string SEARCH_CREATED {
            get {
                return this._SEARCH_CREATED;
            }
            set {
                this._SEARCH_CREATED = value;
            }
        }
        
        [XmlElementAttribute("SEARCH_LASTMOD", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SEARCH_LASTMOD", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=140, Offset2=280)]
        public string SEARCH_LASTMOD {
            get {
                return this._SEARCH_LASTMOD;
            }
            set {
                this._SEARCH_LASTMOD = value;
            }
        }
        
        /// <summary>
        /// Twelve characters from 141 to 153.
        /// </summary>
        [XmlElementAttribute("USERNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="USERNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=141, Offset2=282)]
        public string USERNAME {
            get {
                return this._USERNAME;
            }
            set {
                this._USERNAME = value;
            }
        }
        
        /// <summary>
        /// Two-digit numeric text at 153; the date fields after it start at 155.
        /// </summary>
        [XmlElementAttribute("TIMEINTERVAL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TIMEINTERVAL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=153, Offset2=306)]
        public string TIMEINTERVAL {
            get {
                return this._TIMEINTERVAL;
            }
            set {
                this._TIMEINTERVAL = value;
            }
        }
        
        /// <summary>
        /// Ten characters from 155 to 165, directly followed by the ten-character DATETOEXT from
        /// 165 to 175. Both are plain character fields, so the record imposes no date format on
        /// them.
        /// </summary>
        [XmlElementAttribute("DATEFROMEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DATEFROMEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=155, Offset2=310)]
        public string DATEFROMEXT {
            get {
                return this._DATEFROMEXT;
            }
            set {
                this._DATEFROMEXT = value;
            }
        }
        
        [XmlElementAttribute("DATETOEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DATETOEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=165, Offset2=330)]
        public string DATETOEXT {
            get {
                return this._DATETOEXT;
            }
            set {
                this._DATETOEXT = value;
            }
        }
        
        /// <summary>
        /// Sixty characters from 175 to 235, followed by the two-character parent type from 235 to
        /// 237.
        /// </summary>
        [XmlElementAttribute("PARENT_OBJ_NAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PARENT_OBJ_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=175, Offset2=350)]
        public string PARENT_OBJ_NAME {
            get {
                return this._PARENT_OBJ_NAME;
            }
            set {
                this._PARENT_OBJ_NAME = value;
            }
        }
        
        [XmlElementAttribute("PARENT_OBJ_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PARENT_OBJ_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=235, Offset2=470)]
        public string PARENT_OBJ_TYPE {
            get {
                return this._PARENT_OBJ_TYPE;
            }
            set {
                this._PARENT_OBJ_TYPE = value;
            }
        }
        
        /// <summary>
        /// The final field, one character at 237, closes the record at 238.
        /// </summary>
        [XmlElementAttribute("OPEN_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OPEN_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=237, Offset2=474)]
        public string OPEN_MODE {
            get {
                return this._OPEN_MODE;
            }
            set {
                this._OPEN_MODE = value;
            }
        }
    }
    
    /// <summary>
    /// An ordered, typed collection of these records that the connector can fill or pass as a
    /// table.
    /// </summary>
    [Serializable()]
    public class RSZW_IPAR_OOBJGETTable : SAPTable {
        
        /// <summary>
        /// Tells the base table which row type it holds; this matches CreateNewRow and the
        /// indexer's cast.
        /// </summary>
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_OOBJGET);
        }
        
        /// <summary>
        /// Returns a new empty row with every field null, of the type GetElementType names.
        /// </summary>
        public override object CreateNewRow() {
            return new RSZW_IPAR_OOBJGET();
        }
        
        /// <summary>
        /// Reading casts the stored item to the row type, so a foreign object placed in the base
        /// list fails here with an invalid cast.
        /// </summary>
        public RSZW_IPAR_OOBJGET this[int index] {
            get {
                return (RSZW_IPAR_OOBJGET)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Appends the row and returns the position the underlying list assigned to it.
        /// </summary>
        public int Add(RSZW_IPAR_OOBJGET value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Places the row at the index, moving the row already there and all later rows one
        /// position up.
        /// </summary>
        public void Insert(int index, RSZW_IPAR_OOBJGET value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Returns the row's position, or -1 when it is not in the list.
        /// </summary>
        public int IndexOf(RSZW_IPAR_OOBJGET value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_OOBJGET value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first matching row if there is one; later rows move down one position.
        /// </summary>
        public void Remove(RSZW_IPAR_OOBJGET value) {
            base.List.Remove(value);
        }
        
        /// <summary>
        /// Copies all rows into the array from the given index, through the list's ICollection
        /// form.
        /// </summary>
        public void CopyTo(RSZW_IPAR_OOBJGET[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
