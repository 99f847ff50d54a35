namespace dramevel.bi.et.Communication.RZX0 {
    /// <summary>
    ///This class represents the table RSZX_EPAR_OPEN_TREE_GET.
    ///</summary>
    [System.Serializable()]
    public class RSZX_EPAR_OPEN_TREE_GETTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // The row type returned here must match the type CreateNewRow builds and the type the
            // indexer casts to. A mismatch would make the cast in the indexer throw.
            return typeof(RSZX_EPAR_OPEN_TREE_GET);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            // A fresh, unfilled row is returned each time, so callers fill its properties before
            // use.
            return new RSZX_EPAR_OPEN_TREE_GET();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_EPAR_OPEN_TREE_GET this[int index] {
            get {
                // The cast assumes every stored element is this row type. The typed Add, Insert
                // and indexer setter keep that true for callers who use only them.
                return ((RSZX_EPAR_OPEN_TREE_GET)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_EPAR_OPEN_TREE_GET value) {
            // The return value is the position of the new row, which is the count before the call.
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_EPAR_OPEN_TREE_GET value) {
            // Rows at index and beyond move up by one, so indexes held from earlier become stale.
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_EPAR_OPEN_TREE_GET value) {
            // This gives -1 when the row is not in the table.
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_EPAR_OPEN_TREE_GET value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_EPAR_OPEN_TREE_GET value) {
            // Rows after the removed one move down by one, so indexes held from earlier become
            // stale.
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_EPAR_OPEN_TREE_GET[] array, int index) {
            // The target array needs room for every row, starting at index.
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_EPAR_SHAPE_DOWNLOAD.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_SHAPE_DOWNLOAD", Length=1, Length2=2)]
    public class RSZX_EPAR_SHAPE_DOWNLOAD : SAP.Connector.SAPStructure {
        /// <summary>
        /// This backs the only field, so one position at offset 0 fills the whole structure length
        /// of 1.
        /// </summary>
        private string _DUMMY;
        [System.Xml.Serialization.XmlElementAttribute("DUMMY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DUMMY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        public string DUMMY {
            get {
                return this._DUMMY;
            }
            set {
                this._DUMMY = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_EPAR_SHAPE_DOWNLOAD.
    ///</summary>
    [System.Serializable()]
    public class RSZX_EPAR_SHAPE_DOWNLOADTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must name the same type that CreateNewRow builds and the indexer casts to.
            return typeof(RSZX_EPAR_SHAPE_DOWNLOAD);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_EPAR_SHAPE_DOWNLOAD();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_EPAR_SHAPE_DOWNLOAD this[int index] {
            get {
                // The cast relies on only this row type being stored, as the typed members ensure.
                return ((RSZX_EPAR_SHAPE_DOWNLOAD)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_EPAR_SHAPE_DOWNLOAD value) {
            // The return value is the position of the new row.
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_EPAR_SHAPE_DOWNLOAD value) {
            // Later rows shift up by one.
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_EPAR_SHAPE_DOWNLOAD value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_EPAR_SHAPE_DOWNLOAD value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_EPAR_SHAPE_DOWNLOAD value) {
            // Later rows shift down by one, which changes their indexes.
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_EPAR_SHAPE_DOWNLOAD[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_EPAR_UID_GET.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_UID_GET", Length=25, Length2=50)]
    public class RSZX_EPAR_UID_GET : SAP.Connector.SAPStructure {
        /// <summary>
        /// UID is the only field and fills all 25 positions of the structure (50 for Length2).
        /// </summary>
        private string _UID;
        [System.Xml.Serialization.XmlElementAttribute("UID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="UID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string UID {
            get {
                return this._UID;
            }
            set {
                this._UID = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_EPAR_UID_GET.
    ///</summary>
    [System.Serializable()]
    public class RSZX_EPAR_UID_GETTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_EPAR_UID_GET);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_EPAR_UID_GET();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_EPAR_UID_GET this[int index] {
            get {
                // The cast relies on only RSZX_EPAR_UID_GET rows being stored.
                return ((RSZX_EPAR_UID_GET)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_EPAR_UID_GET value) {
            // The return value is the new row's position.
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_EPAR_UID_GET value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_EPAR_UID_GET value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_EPAR_UID_GET value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_EPAR_UID_GET value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_EPAR_UID_GET[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_EPAR_VAL_GET.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_VAL_GET", Length=4, Length2=8)]
    public class RSZX_EPAR_VAL_GET : SAP.Connector.SAPStructure {
        /// <summary>
        /// LINES_OMITTED is an RFCTYPE_NUM field of 4 positions stored as a string, so a count read
        /// from it has to be parsed. Its XML element name uses the "--5f" form and must not be
        /// changed with the property.
        /// </summary>
        private string _LINES_OMITTED;
        [System.Xml.Serialization.XmlElementAttribute("LINES_--5fOMITTED")]
        [SAP.Connector.RfcFieldAttribute(AbapName="LINES_OMITTED", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=0, Offset2=0)]
        public string LINES_OMITTED {
            get {
                return this._LINES_OMITTED;
            }
            set {
                this._LINES_OMITTED = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_EPAR_VAL_GET.
    ///</summary>
    [System.Serializable()]
    public class RSZX_EPAR_VAL_GETTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_EPAR_VAL_GET);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_EPAR_VAL_GET();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_EPAR_VAL_GET this[int index] {
            get {
                // The cast relies on only RSZX_EPAR_VAL_GET rows being stored.
                return ((RSZX_EPAR_VAL_GET)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_EPAR_VAL_GET value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_EPAR_VAL_GET value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_EPAR_VAL_GET value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_EPAR_VAL_GET value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_EPAR_VAL_GET value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_EPAR_VAL_GET[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_EPAR_VAR_GET.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_VAR_GET", Length=1, Length2=2)]
    public class RSZX_EPAR_VAR_GET : SAP.Connector.SAPStructure {
        /// <summary>
        /// This is the same single-position placeholder layout as RSZX_EPAR_SHAPE_DOWNLOAD.
        /// </summary>
        private string _DUMMY;
        [System.Xml.Serialization.XmlElementAttribute("DUMMY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DUMMY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        public string DUMMY {
            get {
                return this._DUMMY;
            }
            set {
                this._DUMMY = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_EPAR_VAR_GET.
    ///</summary>
    [System.Serializable()]
    public class RSZX_EPAR_VAR_GETTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_EPAR_VAR_GET);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_EPAR_VAR_GET();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_EPAR_VAR_GET this[int index] {
            get {
                // The cast relies on only RSZX_EPAR_VAR_GET rows being stored.
                return ((RSZX_EPAR_VAR_GET)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_EPAR_VAR_GET value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_EPAR_VAR_GET value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_EPAR_VAR_GET value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_EPAR_VAR_GET value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_EPAR_VAR_GET value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_EPAR_VAR_GET[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_GEO_COORD.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_GEO_COORD", Length=210, Length2=420)]
    public class RSZX_GEO_COORD : SAP.Connector.SAPStructure {
        /// <summary>
        /// The three fields are laid out back to back, 70 positions each: 0, 70 and 140. That sums
        /// to the structure Length of 210, and the Length2 offsets 0, 140 and 280 sum to 420.
        /// </summary>
        private string _CHAVL_EXT;
        private string _LONGITUDE;
        private string _LATITUDE;
        /// <summary>
        /// The XML element name is written with "--5f" after the underscore, unlike the property
        /// name. Renaming the property must leave this string as it is, or serialized documents
        /// stop matching.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=0, Offset2=0)]
        public string CHAVL_EXT {
            get {
                return this._CHAVL_EXT;
            }
            set {
                this._CHAVL_EXT = value;
            }
        }
        /// <summary>
        /// Longitude travels as a CHAR field of up to 70 positions, not as a number. Callers parse
        /// it themselves, and a longer value does not fit the declared width.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LONGITUDE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="LONGITUDE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=70, Offset2=140)]
        public string LONGITUDE {
            get {
                return this._LONGITUDE;
            }
            set {
                this._LONGITUDE = value;
            }
        }
        /// <summary>
        /// Latitude starts right after longitude at offset 140 (70 + 70) and ends at 210, the last
        /// position of the structure.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LATITUDE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="LATITUDE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=140, Offset2=280)]
        public string LATITUDE {
            get {
                return this._LATITUDE;
            }
            set {
                this._LATITUDE = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_GEO_COORD.
    ///</summary>
    [System.Serializable()]
    public class RSZX_GEO_COORDTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_GEO_COORD);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_GEO_COORD();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_GEO_COORD this[int index] {
            get {
                // The cast relies on only RSZX_GEO_COORD rows being stored.
                return ((RSZX_GEO_COORD)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_GEO_COORD value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_GEO_COORD value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_GEO_COORD value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_GEO_COORD value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_GEO_COORD value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_GEO_COORD[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_HIERARCHY.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_HIERARCHY", Length=183, Length2=366)]
    public class RSZX_HIERARCHY : SAP.Connector.SAPStructure {
        /// <summary>
        /// The eleven fields below sit back to back: 25+30+3+10+8+30+60+4+1+10+2 = 183, which is
        /// the structure Length. Each Offset is the sum of the lengths before it; for example, TEXT
        /// starts at 106 = 76 + 30. Inserting, removing or resizing a field means shifting every
        /// later Offset and the structure Length, and all Length2/Offset2 values must stay exactly
        /// twice those numbers.
        /// </summary>
        private string _HIEID;
        private string _HIENM;
        private string _VERSION;
        private string _DATETO;
        private string _DATETOINT;
        private string _IOBJNM;
        private string _TEXT;
        private string _POSIT;
        private string _CHAPRSNT;
        private string _ICONID;
        private string _STARTLEVEL;
        [System.Xml.Serialization.XmlElementAttribute("HIEID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HIEID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string HIEID {
            get {
                return this._HIEID;
            }
            set {
                this._HIEID = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("HIENM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=25, Offset2=50)]
        public string HIENM {
            get {
                return this._HIENM;
            }
            set {
                this._HIENM = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("VERSION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=55, Offset2=110)]
        public string VERSION {
            get {
                return this._VERSION;
            }
            set {
                this._VERSION = value;
            }
        }
        /// <summary>
        /// DATETO and DATETOINT are both declared as plain CHAR of 10 and 8 positions. Neither is
        /// converted to a date type here, so the string is passed through exactly as received.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DATETO")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DATETO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=58, Offset2=116)]
        public string DATETO {
            get {
                return this._DATETO;
            }
            set {
                this._DATETO = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("DATETOINT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DATETOINT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=68, Offset2=136)]
        public string DATETOINT {
            get {
                return this._DATETOINT;
            }
            set {
                this._DATETOINT = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=76, Offset2=152)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("TEXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=106, Offset2=212)]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
        /// <summary>
        /// POSIT is an RFCTYPE_NUM field of 4 positions but is held as a string. Digit text such as
        /// leading zeros is kept as received, and any arithmetic needs an explicit parse.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("POSIT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=166, Offset2=332)]
        public string POSIT {
            get {
                return this._POSIT;
            }
            set {
                this._POSIT = value;
            }
        }
        /// <summary>
        /// This is a single-position CHAR at offset 170, directly after the 4 positions of POSIT
        /// (166 + 4).
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAPRSNT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAPRSNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=170, Offset2=340)]
        public string CHAPRSNT {
            get {
                return this._CHAPRSNT;
            }
            set {
                this._CHAPRSNT = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("ICONID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ICONID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=171, Offset2=342)]
        public string ICONID {
            get {
                return this._ICONID;
            }
            set {
                this._ICONID = value;
            }
        }
        /// <summary>
        /// STARTLEVEL is the last field: NUM of 2 positions at 181, so it ends at 183, the
        /// structure Length. It is held as a string like POSIT.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("STARTLEVEL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="STARTLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=181, Offset2=362)]
        public string STARTLEVEL {
            get {
                return this._STARTLEVEL;
            }
            set {
                this._STARTLEVEL = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_HIERARCHY.
    ///</summary>
    [System.Serializable()]
    public class RSZX_HIERARCHYTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_HIERARCHY);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_HIERARCHY();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_HIERARCHY this[int index] {
            get {
                // The cast relies on only RSZX_HIERARCHY rows being stored.
                return ((RSZX_HIERARCHY)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_HIERARCHY value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_HIERARCHY value) {
            // Later rows shift up by one, so positions saved earlier no longer point to the same
            // hierarchy.
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_HIERARCHY value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_HIERARCHY value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_HIERARCHY value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_HIERARCHY[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_HVALUES.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_HVALUES", Length=296, Length2=592)]
    public class RSZX_HVALUES : SAP.Connector.SAPStructure {
        /// <summary>
        /// The fields total 12+12+60+70+60+30+1+10+30+3+8 = 296, the structure Length. DATE is the
        /// last one, at 288 + 8. The Offset2 values double each Offset, for example CHAVL_EXT at 84
        /// and 168.
        /// </summary>
        private string _NODEKEY;
        private string _RELATKEY;
        private string _CHAVL;
        private string _CHAVL_EXT;
        private string _TXTLG;
        private string _NIOBJNM;
        private string _IS_FOLDER;
        private string _ICONID;
        private string _HIENM;
        private string _VERSION;
        private string _DATE;
        /// <summary>
        /// NODEKEY and RELATKEY share the same 12-position CHAR width, so a value copied from one
        /// into the other fits without truncation.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("NODEKEY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NODEKEY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=0, Offset2=0)]
        public string NODEKEY {
            get {
                return this._NODEKEY;
            }
            set {
                this._NODEKEY = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("RELATKEY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="RELATKEY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=12, Offset2=24)]
        public string RELATKEY {
            get {
                return this._RELATKEY;
            }
            set {
                this._RELATKEY = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("CHAVL")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=24, Offset2=48)]
        public string CHAVL {
            get {
                return this._CHAVL;
            }
            set {
                this._CHAVL = value;
            }
        }
        /// <summary>
        /// CHAVL_EXT is 70 positions wide, 10 more than CHAVL, and starts at 84 = 24 + 60. The XML
        /// name uses the same "--5f" form as RSZX_GEO_COORD.CHAVL_EXT.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=84, Offset2=168)]
        public string CHAVL_EXT {
            get {
                return this._CHAVL_EXT;
            }
            set {
                this._CHAVL_EXT = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("TXTLG")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TXTLG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=154, Offset2=308)]
        public string TXTLG {
            get {
                return this._TXTLG;
            }
            set {
                this._TXTLG = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("NIOBJNM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NIOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=214, Offset2=428)]
        public string NIOBJNM {
            get {
                return this._NIOBJNM;
            }
            set {
                this._NIOBJNM = value;
            }
        }
        /// <summary>
        /// IS_FOLDER is one CHAR position held as a string. The shown code attaches no boolean
        /// meaning to it, so callers compare its text themselves.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IS_--5fFOLDER")]
        [SAP.Connector.RfcFieldAttribute(AbapName="IS_FOLDER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=244, Offset2=488)]
        public string IS_FOLDER {
            get {
                return this._IS_FOLDER;
            }
            set {
                this._IS_FOLDER = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("ICONID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="ICONID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=245, Offset2=490)]
        public string ICONID {
            get {
                return this._ICONID;
            }
            set {
                this._ICONID = value;
            }
        }
        /// <summary>
        /// HIENM and VERSION repeat the widths used in RSZX_HIERARCHY (30 and 3), so values can
        /// move between the two structures without truncation.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIENM")]
        [SAP.Connector.RfcFieldAttribute(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=255, Offset2=510)]
        public string HIENM {
            get {
                return this._HIENM;
            }
            set {
                this._HIENM = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("VERSION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=285, Offset2=570)]
        public string VERSION {
            get {
                return this._VERSION;
            }
            set {
                this._VERSION = value;
            }
        }
        /// <summary>
        /// DATE is an 8-position CHAR, the same width as RSZX_HIERARCHY.DATETOINT, and is not
        /// parsed here.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DATE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="DATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=288, Offset2=576)]
        public string DATE {
            get {
                return this._DATE;
            }
            set {
                this._DATE = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_HVALUES.
    ///</summary>
    [System.Serializable()]
    public class RSZX_HVALUESTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_HVALUES);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_HVALUES();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_HVALUES this[int index] {
            get {
                // The cast relies on only RSZX_HVALUES rows being stored.
                return ((RSZX_HVALUES)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_HVALUES value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_HVALUES value) {
            // Later rows shift up by one, so positions saved earlier no longer point to the same
            // node row.
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_HVALUES value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_HVALUES value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_HVALUES value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_HVALUES[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_INFO_OBJECT.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_INFO_OBJECT", Length=30, Length2=60)]
    public class RSZX_INFO_OBJECT : SAP.Connector.SAPStructure {
        /// <summary>
        /// NAME is the only field and fills all 30 positions, so the structure Length equals this
        /// field's length.
        /// </summary>
        private string _NAME;
        [System.Xml.Serialization.XmlElementAttribute("NAME")]
        [SAP.Connector.RfcFieldAttribute(AbapName="NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string NAME {
            get {
                return this._NAME;
            }
            set {
                this._NAME = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_INFO_OBJECT.
    ///</summary>
    [System.Serializable()]
    public class RSZX_INFO_OBJECTTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_INFO_OBJECT);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_INFO_OBJECT();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_INFO_OBJECT this[int index] {
            get {
                // The cast relies on only RSZX_INFO_OBJECT rows being stored.
                return ((RSZX_INFO_OBJECT)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_INFO_OBJECT value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_INFO_OBJECT value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_INFO_OBJECT value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_INFO_OBJECT value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_INFO_OBJECT value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_INFO_OBJECT[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
    /// <summary>
    ///This class represents the structure RSZX_IPAR_BDN_LAUNCH.
    ///</summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_BDN_LAUNCH", Length=45, Length2=90)]
    public class RSZX_IPAR_BDN_LAUNCH : SAP.Connector.SAPStructure {
        /// <summary>
        /// The layout is TLOGO 4 at 0, OBJECT_NAME 40 at 4 and READ_ONLY 1 at 44, giving 45 in
        /// total, which is the structure Length.
        /// </summary>
        private string _TLOGO;
        private string _OBJECT_NAME;
        private string _READ_ONLY;
        [System.Xml.Serialization.XmlElementAttribute("TLOGO")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TLOGO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=0, Offset2=0)]
        public string TLOGO {
            get {
                return this._TLOGO;
            }
            set {
                this._TLOGO = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("OBJECT_--5fNAME")]
        [SAP.Connector.RfcFieldAttribute(AbapName="OBJECT_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=4, Offset2=8)]
        public string OBJECT_NAME {
            get {
                return this._OBJECT_NAME;
            }
            set {
                this._OBJECT_NAME = value;
            }
        }
        /// <summary>
        /// READ_ONLY is a single CHAR held as a string. Any flag meaning is left to the caller, and
        /// its XML name uses the "--5f" form.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("READ_--5fONLY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="READ_ONLY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=44, Offset2=88)]
        public string READ_ONLY {
            get {
                return this._READ_ONLY;
            }
            set {
                this._READ_ONLY = value;
            }
        }
    }
    /// <summary>
    ///This class represents the table RSZX_IPAR_BDN_LAUNCH.
    ///</summary>
    [System.Serializable()]
    public class RSZX_IPAR_BDN_LAUNCHTable : SAP.Connector.SAPTable {
        /// <summary>
        ///The method returns the Type of the elements in the table.
        ///</summary>
        public override System.Type GetElementType() {
            // This must match the type built by CreateNewRow and the cast in the indexer.
            return typeof(RSZX_IPAR_BDN_LAUNCH);
        }
        /// <summary>
        ///The method returns a new row of the table.
        ///</summary>
        public override object CreateNewRow() {
            return new RSZX_IPAR_BDN_LAUNCH();
        }
        /// <param name="index">
        ///The index of the row.
        ///</param>
        public RSZX_IPAR_BDN_LAUNCH this[int index] {
            get {
                // The cast relies on only RSZX_IPAR_BDN_LAUNCH rows being stored.
                return ((RSZX_IPAR_BDN_LAUNCH)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        /// <summary>
        ///The method adds a new row to the table.
        ///</summary>
        /// <param name="value">
        ///The added row.
        ///</param>
        public int Add(RSZX_IPAR_BDN_LAUNCH value) {
            return this.List.Add(value);
        }
        /// <summary>
        ///The method inserts a new row into the table.
        ///</summary>
        /// <param name="value">
        ///The inserted row.
        ///</param>
        /// <param name="index">
        ///The index, where the row will be inserted.
        ///</param>
        public void Insert(int index, RSZX_IPAR_BDN_LAUNCH value) {
            this.List.Insert(index, value);
        }
        /// <summary>
        ///The method retrieves the index of a row.
        ///</summary>
        /// <param name="value">
        ///The row, whose index will be retrieved.
        ///</param>
        /// <returns>
        ///The index of the row in the table.
        ///</returns>
        public int IndexOf(RSZX_IPAR_BDN_LAUNCH value) {
            return this.List.IndexOf(value);
        }
        /// <summary>
        ///The method returns a value indicating if the table contains a certain row.
        ///</summary>
        /// <param name="value">
        ///The row to be checked.
        ///</param>
        /// <returns>
        ///true if the row is part of the table; otherwise false.
        ///</returns>
        public bool Contains(RSZX_IPAR_BDN_LAUNCH value) {
            return this.List.Contains(value);
        }
        /// <summary>
        ///The method removes a row from the table.
        ///</summary>
        /// <param name="value">
        ///The row to be removed.
        ///</param>
        public void Remove(RSZX_IPAR_BDN_LAUNCH value) {
            this.List.Remove(value);
        }
        /// <summary>
        ///The method copies the elements of this table to an array beginning at a certain index.
        ///</summary>
        /// <param name="array">
        ///The target array the elements will be copied to.
        ///</param>
        /// <param name="index">
        ///The index in the target array where the copying should begin.
        ///</param>
        public void CopyTo(RSZX_IPAR_BDN_LAUNCH[] array, int index) {
            this.List.CopyTo(array, index);
        }
    }
}
