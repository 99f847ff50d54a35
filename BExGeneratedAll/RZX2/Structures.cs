namespace dramevel.bi.et.Communication.RZX2 {
    using SAP.Connector;
    
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_IPAR_TMPLGET".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_TMPLGET", Length=235, Length2=470)]
    public class RSZW_IPAR_TMPLGET : SAPStructure {
        /// <summary>
        /// Field order here follows the byte offsets of the properties below: each field starts
        /// where the previous one ends, so 0, 30, 230, 231, 232, 233, 234. If you insert or resize
        /// a field, recompute every later Offset and Offset2 and the structure Length and Length2.
        /// </summary>
        private string _TMPLID;
        private string _FILENAME;
        private string _WITH_BLOBS;
        private string _ITEMLIB;
        private string _ENQUEUE_MODE;
        private string _CHECK_AUTH_ONLY;
        /// <summary>
        /// The last field ends at offset 234 with length 1, so the record ends at 235. This must
        /// match Length=235 on the class. The second layout doubles every number, giving 470.
        /// </summary>
        private string _AS_COPY;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TMPLID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TMPLID", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string TMPLID {
            // The getter returns whatever was stored, including null. Nothing here pads the value
            // or cuts it to the 30 characters declared for TMPLID.
            get {
                return _TMPLID;
            }
            // The setter accepts any length. The fixed width of 30, or 60 in the doubled layout,
            // is carried only by the attribute and is not checked here.
            set {
                _TMPLID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "FILENAME".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FILENAME", RfcType=RFCTYPE.CHAR, Length=200, Length2=400, Offset=30, Offset2=60)]
        public string FILENAME {
            // FILENAME spans offsets 30 to 229, so 30 + 200 = 230. That is the offset of
            // WITH_BLOBS, which keeps the one-character flags packed right after it.
            get {
                return _FILENAME;
            }
            set {
                _FILENAME = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "WITH_BLOBS".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="WITH_BLOBS", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=230, Offset2=460)]
        public string WITH_BLOBS {
            // WITH_BLOBS is one character wide. A longer value is not rejected here; only the
            // declared Length of 1 describes the wire layout.
            get {
                return _WITH_BLOBS;
            }
            set {
                _WITH_BLOBS = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ITEMLIB".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ITEMLIB", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=231, Offset2=462)]
        public string ITEMLIB {
            // ITEMLIB sits at 231, one past WITH_BLOBS. The five one-character flags occupy 230 to
            // 234 in declaration order.
            get {
                return _ITEMLIB;
            }
            set {
                _ITEMLIB = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ENQUEUE_MODE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=232, Offset2=464)]
        public string ENQUEUE_MODE {
            // ENQUEUE_MODE is at 232 in this record but at 273 in RSZW_IPAR_TMPLSET. The same name
            // has different offsets in the two records, so do not copy attributes between them.
            get {
                return _ENQUEUE_MODE;
            }
            set {
                _ENQUEUE_MODE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "CHECK_AUTH_ONLY".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CHECK_AUTH_ONLY", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=233, Offset2=466)]
        public string CHECK_AUTH_ONLY {
            // CHECK_AUTH_ONLY occupies offset 233, or 466 in the doubled layout (233 × 2).
            get {
                return _CHECK_AUTH_ONLY;
            }
            set {
                _CHECK_AUTH_ONLY = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "AS_COPY".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="AS_COPY", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=234, Offset2=468)]
        public string AS_COPY {
            // AS_COPY is the last field: 234 + 1 = 235, the declared structure Length.
            get {
                return _AS_COPY;
            }
            set {
                _AS_COPY = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_IPAR_TMPLGET".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_TMPLGETTable : SAPTable {
        
        /// <summary>
        /// Returns the row type this table holds. It must stay in step with CreateNewRow and the
        /// typed indexer, or rows of the wrong type can end up in the list.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_TMPLGET);
        }
        
        /// <summary>
        /// Each call returns a fresh row with every field null. Rows are never shared between
        /// calls.
        /// </summary>
        public override object CreateNewRow() {
            return new RSZW_IPAR_TMPLGET();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_IPAR_TMPLGET this[int index] {
            // The cast throws InvalidCastException if the underlying list holds an object of
            // another type at this index. An index outside 0..Count-1 throws from the list.
            get {
                return ((RSZW_IPAR_TMPLGET)(base.List[index]));
            }
            // The setter stores the reference itself. Later changes to that object show up in the
            // table.
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_IPAR_TMPLGET value) {
            // Returns the zero-based position of the new row. Adding the same instance twice
            // stores it twice.
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_IPAR_TMPLGET value) {
            // Rows at index and after move up by one. Inserting at Count appends.
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_IPAR_TMPLGET value) {
            // Returns -1 when the row is not found.
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_IPAR_TMPLGET value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_IPAR_TMPLGET value) {
            // Removes only the first matching occurrence. Nothing happens if the row is absent.
            base.List.Remove(value);
        }
        
        /// <summary>
        /// The array must have room for Count rows starting at index, otherwise the copy throws.
        /// </summary>
        public void CopyTo(RSZW_IPAR_TMPLGET[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_IPAR_TMPLINFOGET".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_TMPLINFOGET", Length=32, Length2=64)]
    public class RSZW_IPAR_TMPLINFOGET : SAPStructure {
        /// <summary>
        /// Layout: TMPLID at 0 for 30 characters, then two one-character flags at 30 and 31. 30 + 1
        /// + 1 = 32, the declared Length, and the doubled layout gives 64.
        /// </summary>
        private string _TMPLID;
        private string _CHECK_EXISTANCE;
        private string _READ_TMPLDATA;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TMPLID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TMPLID", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string TMPLID {
            get {
                return _TMPLID;
            }
            set {
                _TMPLID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "CHECK_EXISTANCE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CHECK_EXISTANCE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        public string CHECK_EXISTANCE {
            // CHECK_EXISTANCE is spelled this way on purpose: it must match the AbapName exactly
            // for the field to map. Renaming the property does not change the wire name, but
            // renaming the AbapName breaks the mapping.
            get {
                return _CHECK_EXISTANCE;
            }
            set {
                _CHECK_EXISTANCE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "READ_TMPLDATA".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="READ_TMPLDATA", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        public string READ_TMPLDATA {
            // READ_TMPLDATA ends at 31 + 1 = 32, the end of the record.
            get {
                return _READ_TMPLDATA;
            }
            set {
                _READ_TMPLDATA = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_IPAR_TMPLINFOGET".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_TMPLINFOGETTable : SAPTable {
        
        /// <summary>
        /// Must name the same row type that CreateNewRow builds and the indexer casts to.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_TMPLINFOGET);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_TMPLINFOGET();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_IPAR_TMPLINFOGET this[int index] {
            // Throws InvalidCastException if a foreign object was placed in the list through the
            // untyped base.
            get {
                return ((RSZW_IPAR_TMPLINFOGET)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_IPAR_TMPLINFOGET value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_IPAR_TMPLINFOGET value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_IPAR_TMPLINFOGET value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_IPAR_TMPLINFOGET value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_IPAR_TMPLINFOGET value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_TMPLINFOGET[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_IPAR_TMPLSET".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_TMPLSET", Length=274, Length2=548)]
    public class RSZW_IPAR_TMPLSET : SAPStructure {
        /// <summary>
        /// Offsets in declaration order: 0, 30, 230, 231, 261, 271, 272, 273. The sum is 30 + 200 +
        /// 1 + 30 + 10 + 1 + 1 + 1 = 274, the declared Length, and the doubled layout gives 548.
        /// </summary>
        private string _TMPLID;
        private string _FILENAME;
        private string _IS_NEW;
        private string _ROLE;
        private string _NODE;
        private string _DEQUEUE_MODE;
        private string _SAVEROLEREFONLY;
        private string _ENQUEUE_MODE;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TMPLID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TMPLID", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string TMPLID {
            get {
                return _TMPLID;
            }
            set {
                _TMPLID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "FILENAME".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FILENAME", RfcType=RFCTYPE.CHAR, Length=200, Length2=400, Offset=30, Offset2=60)]
        public string FILENAME {
            get {
                return _FILENAME;
            }
            set {
                _FILENAME = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "IS_NEW".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="IS_NEW", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=230, Offset2=460)]
        public string IS_NEW {
            // IS_NEW takes the single character at 230. The 30-character ROLE therefore starts at
            // 231, not at an aligned position.
            get {
                return _IS_NEW;
            }
            set {
                _IS_NEW = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ROLE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ROLE", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=231, Offset2=462)]
        public string ROLE {
            // ROLE runs from 231 to 260, so 231 + 30 = 261, where NODE begins.
            get {
                return _ROLE;
            }
            set {
                _ROLE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "NODE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="NODE", RfcType=RFCTYPE.NUM, Length=10, Length2=20, Offset=261, Offset2=522)]
        public string NODE {
            // NODE is declared as RFCTYPE.NUM with width 10 but is held as a string. Any digit or
            // width checks happen outside this class, because this property accepts any text.
            get {
                return _NODE;
            }
            set {
                _NODE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "DEQUEUE_MODE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DEQUEUE_MODE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=271, Offset2=542)]
        public string DEQUEUE_MODE {
            // DEQUEUE_MODE is at 271 = 261 + 10, straight after the numeric NODE field.
            get {
                return _DEQUEUE_MODE;
            }
            set {
                _DEQUEUE_MODE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "SAVEROLEREFONLY".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SAVEROLEREFONLY", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=272, Offset2=544)]
        public string SAVEROLEREFONLY {
            get {
                return _SAVEROLEREFONLY;
            }
            set {
                _SAVEROLEREFONLY = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ENQUEUE_MODE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=273, Offset2=546)]
        public string ENQUEUE_MODE {
            // ENQUEUE_MODE is the last field here at 273, unlike its position in
            // RSZW_IPAR_TMPLGET. 273 + 1 = 274 closes the record.
            get {
                return _ENQUEUE_MODE;
            }
            set {
                _ENQUEUE_MODE = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_IPAR_TMPLSET".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_TMPLSETTable : SAPTable {
        
        /// <summary>
        /// Must stay the same type as CreateNewRow and the typed indexer return.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_TMPLSET);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_TMPLSET();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_IPAR_TMPLSET this[int index] {
            get {
                return ((RSZW_IPAR_TMPLSET)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_IPAR_TMPLSET value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_IPAR_TMPLSET value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_IPAR_TMPLSET value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_IPAR_TMPLSET value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_IPAR_TMPLSET value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_TMPLSET[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_IPAR_URLSET".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_URLSET", Length=1284, Length2=2568)]
    public class RSZW_IPAR_URLSET : SAPStructure {
        /// <summary>
        /// Widths in order: 80, 255, 30, 10, 32, 30, 255, 255, 80, 255, 2. Running offsets are 0,
        /// 80, 335, 365, 375, 407, 437, 692, 947, 1027, 1282, and 1282 + 2 = 1284 is the declared
        /// Length, with 2568 in the doubled layout.
        /// </summary>
        private string _TEXT;
        private string _URL;
        private string _ROLE;
        private string _NODE;
        private string _SAP_GUID;
        private string _PATH_ROLE;
        private string _TEXT_LONG;
        private string _PROPERTIES;
        private string _IVIEW_TEXT;
        private string _IVIEW_TECHNAME;
        private string _OBJECT_TYPE;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TEXT".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.CHAR, Length=80, Length2=160, Offset=0, Offset2=0)]
        public string TEXT {
            get {
                return _TEXT;
            }
            set {
                _TEXT = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "URL".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="URL", RfcType=RFCTYPE.CHAR, Length=255, Length2=510, Offset=80, Offset2=160)]
        public string URL {
            // URL is limited to 255 characters by its declared Length. Nothing here truncates a
            // longer string.
            get {
                return _URL;
            }
            set {
                _URL = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ROLE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ROLE", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=335, Offset2=670)]
        public string ROLE {
            get {
                return _ROLE;
            }
            set {
                _ROLE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "NODE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="NODE", RfcType=RFCTYPE.NUM, Length=10, Length2=20, Offset=365, Offset2=730)]
        public string NODE {
            // NODE is a NUM field of width 10 held as a string, so numeric content is not enforced
            // here.
            get {
                return _NODE;
            }
            set {
                _NODE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "SAP_GUID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="SAP_GUID", RfcType=RFCTYPE.CHAR, Length=32, Length2=64, Offset=375, Offset2=750)]
        public string SAP_GUID {
            // SAP_GUID is a 32-character CHAR field. It is passed as text and is not converted to
            // or from System.Guid.
            get {
                return _SAP_GUID;
            }
            set {
                _SAP_GUID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "PATH_ROLE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PATH_ROLE", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=407, Offset2=814)]
        public string PATH_ROLE {
            get {
                return _PATH_ROLE;
            }
            set {
                _PATH_ROLE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TEXT_LONG".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TEXT_LONG", RfcType=RFCTYPE.CHAR, Length=255, Length2=510, Offset=437, Offset2=874)]
        public string TEXT_LONG {
            get {
                return _TEXT_LONG;
            }
            set {
                _TEXT_LONG = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "PROPERTIES".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PROPERTIES", RfcType=RFCTYPE.CHAR, Length=255, Length2=510, Offset=692, Offset2=1384)]
        public string PROPERTIES {
            get {
                return _PROPERTIES;
            }
            set {
                _PROPERTIES = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "IVIEW_TEXT".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="IVIEW_TEXT", RfcType=RFCTYPE.CHAR, Length=80, Length2=160, Offset=947, Offset2=1894)]
        public string IVIEW_TEXT {
            get {
                return _IVIEW_TEXT;
            }
            set {
                _IVIEW_TEXT = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "IVIEW_TECHNAME".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="IVIEW_TECHNAME", RfcType=RFCTYPE.CHAR, Length=255, Length2=510, Offset=1027, Offset2=2054)]
        public string IVIEW_TECHNAME {
            get {
                return _IVIEW_TECHNAME;
            }
            set {
                _IVIEW_TECHNAME = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "OBJECT_TYPE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJECT_TYPE", RfcType=RFCTYPE.CHAR, Length=2, Length2=4, Offset=1282, Offset2=2564)]
        public string OBJECT_TYPE {
            // OBJECT_TYPE is the final two characters at 1282 to 1283. Moving it changes the total
            // of 1284.
            get {
                return _OBJECT_TYPE;
            }
            set {
                _OBJECT_TYPE = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_IPAR_URLSET".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_URLSETTable : SAPTable {
        
        /// <summary>
        /// Must stay the same type as CreateNewRow and the typed indexer return.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_URLSET);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_URLSET();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_IPAR_URLSET this[int index] {
            get {
                return ((RSZW_IPAR_URLSET)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_IPAR_URLSET value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_IPAR_URLSET value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_IPAR_URLSET value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_IPAR_URLSET value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_IPAR_URLSET value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_URLSET[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_ITEM".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_ITEM", Length=126, Length2=252)]
    public class RSZW_ITEM : SAPStructure {
        /// <summary>
        /// Offsets are 0, 30, 32, 62, 66. The sum is 30 + 2 + 30 + 4 + 60 = 126, the declared
        /// Length, with 252 in the doubled layout.
        /// </summary>
        private string _ITEMID;
        private string _TYPE;
        private string _REN_NAME;
        private string _REN_ICONID;
        private string _TEXT;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ITEMID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ITEMID", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string ITEMID {
            get {
                return _ITEMID;
            }
            set {
                _ITEMID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TYPE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TYPE", RfcType=RFCTYPE.NUM, Length=2, Length2=4, Offset=30, Offset2=60)]
        public string TYPE {
            // TYPE is a two-digit NUM field stored as a string. The next field, REN_NAME, starts
            // at 30 + 2 = 32.
            get {
                return _TYPE;
            }
            set {
                _TYPE = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "REN_NAME".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="REN_NAME", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=32, Offset2=64)]
        public string REN_NAME {
            get {
                return _REN_NAME;
            }
            set {
                _REN_NAME = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "REN_ICONID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="REN_ICONID", RfcType=RFCTYPE.CHAR, Length=4, Length2=8, Offset=62, Offset2=124)]
        public string REN_ICONID {
            // REN_ICONID is four characters at 62. TEXT then starts at 66.
            get {
                return _REN_ICONID;
            }
            set {
                _REN_ICONID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "TEXT".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.CHAR, Length=60, Length2=120, Offset=66, Offset2=132)]
        public string TEXT {
            get {
                return _TEXT;
            }
            set {
                _TEXT = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Struktur "RSZW_ITEMATTR".
    /// 
    /// </summary>
    [System.Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_ITEMATTR", Length=310, Length2=620)]
    public class RSZW_ITEMATTR : SAPStructure {
        /// <summary>
        /// Offsets are 0, 30, 60. The sum is 30 + 30 + 250 = 310, the declared Length, with 620 in
        /// the doubled layout.
        /// </summary>
        private string _ITEMID;
        private string _NAME;
        private string _VALUE;

        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "ITEMID".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ITEMID", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string ITEMID {
            get {
                return _ITEMID;
            }
            set {
                _ITEMID = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "NAME".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="NAME", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        public string NAME {
            get {
                return _NAME;
            }
            set {
                _NAME = value;
            }
        }
        
        /// <summary>
        /// Dieses Objekt entspricht der ABAP-Komponente "VALUE".
        /// 
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.CHAR, Length=250, Length2=500, Offset=60, Offset2=120)]
        public string VALUE {
            // VALUE is limited to 250 characters on the wire. A longer string is not shortened
            // here.
            get {
                return _VALUE;
            }
            set {
                _VALUE = value;
            }
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_ITEMATTR".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_ITEMATTRTable : SAPTable {
        
        /// <summary>
        /// Must stay the same type as CreateNewRow and the typed indexer return.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_ITEMATTR);
        }
        
        public override object CreateNewRow() {
            return new RSZW_ITEMATTR();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_ITEMATTR this[int index] {
            get {
                return ((RSZW_ITEMATTR)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_ITEMATTR value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_ITEMATTR value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_ITEMATTR value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_ITEMATTR value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_ITEMATTR value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_ITEMATTR[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Dieses Objekt entspricht der ABAP-Tabelle "RSZW_ITEM".
    /// 
    /// </summary>
    [System.Serializable()]
    public class RSZW_ITEMTable : SAPTable {
        
        /// <summary>
        /// Must stay the same type as CreateNewRow and the typed indexer return.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_ITEM);
        }
        
        public override object CreateNewRow() {
            return new RSZW_ITEM();
        }
        
        /// <summary>
        ///  Parametrized Property Indexer. 
        /// </summary>
        public RSZW_ITEM this[int index] {
            // Throws InvalidCastException if a row of another type was placed in the list through
            // the untyped base.
            get {
                return ((RSZW_ITEM)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Adds row to the table.
        /// </summary>
        public int Add(RSZW_ITEM value) {
            return base.List.Add(value);
        }
        
        /// <summary>
        /// Inserts row to the table at the specified position.
        /// #param name="index" The index of the row to insert. </param>
        /// #param name="value" The value of the row to insert. </param>
        /// </summary>
        public void Insert(int index, RSZW_ITEM value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Gets the index of the specified row.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public int IndexOf(RSZW_ITEM value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines if row is in the table.
        /// #param name="value" The value of the row to locate. </param>
        /// </summary>
        public bool Contains(RSZW_ITEM value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes row from the table.
        /// #param name="value" The value of the row to remove. </param>
        /// </summary>
        public void Remove(RSZW_ITEM value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_ITEM[] array, int index) {
            base.List.CopyTo(array, index);
        }
    }
}
