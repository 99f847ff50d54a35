/*
 * Maps nine remote ABAP structures to .NET classes for the SAP connector, and pairs each one with
 * a typed table class for rows of that structure. Each structure class keeps its fields as strings
 * in private backing fields and exposes them through plain get/set properties. The
 * RfcStructureAttribute on the class and the RfcFieldAttribute on each property give the ABAP
 * name, type, length and offset of every field in two layouts. Each table class tells the
 * connector its row type through GetElementType and builds empty rows through CreateNewRow; its
 * other members cast between the inherited List and that row type. Every class carries
 * Serializable, and each property's XmlElementAttribute names an unqualified element after its
 * ABAP field. Nothing here checks a value against its declared Length.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using SAP.Connector;

    /// <summary>
    /// Wire layout of RSZW_EPAR_OOBJGET. Its three one-character fields sit at Offset 0, 1 and 2
    /// (Offset2 0, 2 and 4). The declared record Length of 3 (Length2 6) covers exactly
    /// those fields. Any new field must take an offset that matches the remote definition, not
    /// simply the next free byte.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_EPAR_OOBJGET", Length=3, Length2=6)]
    public class RSZW_EPAR_OOBJGET : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of CHANGE_AUTH. Like every backing field in this document it has no
        /// initializer, so it reads as null until the property is set.
        /// </summary>
        private string _CHANGE_AUTH;

        /// <summary>
        /// Backing field of DISPL_AUTH, read and written only through its property.
        /// </summary>
        private string _DISPL_AUTH;

        /// <summary>
        /// Backing field of DELETE_AUTH. As with the two fields above, the property hands the
        /// stored string out and takes it in without any check.
        /// </summary>
        private string _DELETE_AUTH;

        /// <summary>
        /// In every attribute here, Length2 and Offset2 are exactly twice Length and Offset. Each
        /// character occupies two bytes in the second layout. A field of Length 1 therefore spans 2
        /// bytes: Offset2 0 here, 2 for DISPL_AUTH and 4 for DELETE_AUTH.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="CHANGE_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("CHANGE_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHANGE_AUTH {
            // Returns the backing field as stored. A value set longer than the one declared
            // character comes back here unchanged.
            get {
                return this._CHANGE_AUTH;
            }
            set {
                this._CHANGE_AUTH = value;
            }
        }

        /// <summary>
        /// DISPL_AUTH starts at Offset 1, directly after CHANGE_AUTH. RSZW_EPAR_TMPLGET likewise
        /// packs the same two fields at 0 and 1.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DISPL_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1, Offset2=2)]
        [System.Xml.Serialization.XmlElementAttribute("DISPL_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DISPL_AUTH {
            get {
                return this._DISPL_AUTH;
            }
            set {
                this._DISPL_AUTH = value;
            }
        }

        /// <summary>
        /// DELETE_AUTH is the last field. Offset 2 plus Length 1 gives 3, the record Length on the
        /// class, and Offset2 4 plus Length2 2 gives 6, the class Length2. Widening this field
        /// means raising both class lengths as well.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DELETE_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=2, Offset2=4)]
        [System.Xml.Serialization.XmlElementAttribute("DELETE_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DELETE_AUTH {
            get {
                return this._DELETE_AUTH;
            }
            set {
                this._DELETE_AUTH = value;
            }
        }
    }


    /// <summary>
    /// Typed row collection for RSZW_EPAR_OOBJGET. The typed members all work on the inherited
    /// List, so a given index refers to the same row through the indexer and through List.
    /// </summary>
    [System.Serializable()]
    public class RSZW_EPAR_OOBJGETTable : SAP.Connector.SAPTable {

        /// <summary>
        /// Reports the row type. It names the same class that CreateNewRow builds, so rows made
        /// through either member have the type the indexer casts to.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZW_EPAR_OOBJGET);
        }

        /// <summary>
        /// Each call builds a new row with all three fields null, so rows are never shared between
        /// calls.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_EPAR_OOBJGET();
        }
        
        /// <summary>
        /// Gives typed access by position. The getter casts whatever List holds at index, so an
        /// element of another type placed there through List itself would make the cast throw
        /// InvalidCastException.
        /// </summary>
        public RSZW_EPAR_OOBJGET this[int index] 
        {
            get 
            {
                return (RSZW_EPAR_OOBJGET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        /// <summary>
        /// Appends the row and returns the index that List.Add reports for it.
        /// </summary>
        public int Add(RSZW_EPAR_OOBJGET value) 
        {
            return List.Add(value);
        }
            
        /// <summary>
        /// Delegates to List.Insert, so the row takes position index and rows from there on move
        /// one place later.
        /// </summary>
        public void Insert(int index, RSZW_EPAR_OOBJGET value) 
        {
            List.Insert(index, value);
        }
            
        /// <summary>
        /// Returns List.IndexOf, so a match follows whatever equality the row type has. The row
        /// classes here declare no Equals of their own.
        /// </summary>
        public int IndexOf(RSZW_EPAR_OOBJGET value) 
        {
            return List.IndexOf(value);
        }
            
        /// <summary>
        /// Membership is decided by the same equality test that IndexOf uses.
        /// </summary>
        public bool Contains(RSZW_EPAR_OOBJGET value) 
        {
            return List.Contains(value);
        }
            
        /// <summary>
        /// Delegates to List.Remove, which takes out the first matching occurrence of the row.
        /// </summary>
        public void Remove(RSZW_EPAR_OOBJGET value) 
        {
            List.Remove(value);
        }

        /// <summary>
        /// Copies the rows into a typed array, starting at index, through ICollection.CopyTo. The
        /// array must have room for every row from that position: with 4 rows and index 2 it needs
        /// at least 6 slots.
        /// </summary>
        public void CopyTo(RSZW_EPAR_OOBJGET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Has the same first two fields as RSZW_EPAR_OOBJGET but no DELETE_AUTH, so the record ends
    /// after byte 2 (4 in the second layout). The two classes are not related by inheritance, and
    /// the typed members of one table will not accept rows of the other.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_EPAR_TMPLGET", Length=2, Length2=4)]
    public class RSZW_EPAR_TMPLGET : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of CHANGE_AUTH, null until set.
        /// </summary>
        private string _CHANGE_AUTH;

        private string _DISPL_AUTH;

        [SAP.Connector.RfcFieldAttribute(AbapName="CHANGE_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("CHANGE_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHANGE_AUTH {
            get {
                return this._CHANGE_AUTH;
            }
            set {
                this._CHANGE_AUTH = value;
            }
        }

        /// <summary>
        /// Offset 1 plus Length 1 gives 2, the class Length. A third field would start at 2, with
        /// the class lengths raised to match.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DISPL_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1, Offset2=2)]
        [System.Xml.Serialization.XmlElementAttribute("DISPL_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DISPL_AUTH {
            get {
                return this._DISPL_AUTH;
            }
            set {
                this._DISPL_AUTH = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_EPAR_TMPLGET rows. It is built the same way as RSZW_EPAR_OOBJGETTable,
    /// with only the row type changed.
    /// </summary>
    [System.Serializable()]
    public class RSZW_EPAR_TMPLGETTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_EPAR_TMPLGET);
        }

        /// <summary>
        /// A new row starts with both fields null.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_EPAR_TMPLGET();
        }
        
        /// <summary>
        /// Each read casts back to RSZW_EPAR_TMPLGET, which matches what the typed Add and Insert
        /// store.
        /// </summary>
        public RSZW_EPAR_TMPLGET this[int index] 
        {
            get 
            {
                return (RSZW_EPAR_TMPLGET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_EPAR_TMPLGET value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_EPAR_TMPLGET value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_EPAR_TMPLGET value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_EPAR_TMPLGET value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_EPAR_TMPLGET value) 
        {
            List.Remove(value);
        }

        /// <summary>
        /// A negative index or an array too short for the rows from index onward makes
        /// ICollection.CopyTo throw.
        /// </summary>
        public void CopyTo(RSZW_EPAR_TMPLGET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// The record is a single one-character field, so that field's Length 1 and Length2 2 are also
    /// the lengths of the whole record.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_EPAR_TMPLINFOGET", Length=1, Length2=2)]
    public class RSZW_EPAR_TMPLINFOGET : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of TEMPLATE_EXISTS, null until set.
        /// </summary>
        private string _TEMPLATE_EXISTS;

        [SAP.Connector.RfcFieldAttribute(AbapName="TEMPLATE_EXISTS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("TEMPLATE_EXISTS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEMPLATE_EXISTS {
            get {
                return this._TEMPLATE_EXISTS;
            }
            set {
                this._TEMPLATE_EXISTS = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_EPAR_TMPLINFOGET rows. Its members mirror the other tables here and
    /// differ only in the row type.
    /// </summary>
    [System.Serializable()]
    public class RSZW_EPAR_TMPLINFOGETTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_EPAR_TMPLINFOGET);
        }

        /// <summary>
        /// A new row starts with TEMPLATE_EXISTS null; nothing here supplies a default character.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_EPAR_TMPLINFOGET();
        }
        
        public RSZW_EPAR_TMPLINFOGET this[int index] 
        {
            get 
            {
                return (RSZW_EPAR_TMPLINFOGET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_EPAR_TMPLINFOGET value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_EPAR_TMPLINFOGET value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_EPAR_TMPLINFOGET value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_EPAR_TMPLINFOGET value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_EPAR_TMPLINFOGET value) 
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_EPAR_TMPLINFOGET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// As in RSZW_EPAR_TMPLINFOGET, one character field fills the whole record of Length 1 (Length2
    /// 2).
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_EPAR_TMPLSET", Length=1, Length2=2)]
    public class RSZW_EPAR_TMPLSET : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of DUMMY, null until set.
        /// </summary>
        private string _DUMMY;

        [SAP.Connector.RfcFieldAttribute(AbapName="DUMMY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("DUMMY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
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
    /// Typed table for RSZW_EPAR_TMPLSET rows, built the same way as the tables above.
    /// </summary>
    [System.Serializable()]
    public class RSZW_EPAR_TMPLSETTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_EPAR_TMPLSET);
        }

        public override Object CreateNewRow() {
            return new RSZW_EPAR_TMPLSET();
        }
        
        public RSZW_EPAR_TMPLSET this[int index] 
        {
            get 
            {
                return (RSZW_EPAR_TMPLSET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_EPAR_TMPLSET value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_EPAR_TMPLSET value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_EPAR_TMPLSET value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_EPAR_TMPLSET value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_EPAR_TMPLSET value) 
        {
            List.Remove(value);
        }

        /// <summary>
        /// Copies the rows into a typed array from index onward, with the same room rule as the
        /// other tables.
        /// </summary>
        public void CopyTo(RSZW_EPAR_TMPLSET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Five fields laid end to end: FILTOBJNAME at 0–29, FILTATTRNAME at 30–59, FILTOP at 60–61,
    /// LOW at 62–131 and HIGH at 132–201. 132 plus 70 gives the record Length 202, and doubling
    /// gives Length2 404.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_FILTER", Length=202, Length2=404)]
    public class RSZW_FILTER : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of FILTOBJNAME. Like the four fields after it, it stays null until set.
        /// </summary>
        private string _FILTOBJNAME;

        private string _FILTATTRNAME;

        private string _FILTOP;

        private string _LOW;

        private string _HIGH;

        [SAP.Connector.RfcFieldAttribute(AbapName="FILTOBJNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("FILTOBJNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FILTOBJNAME {
            get {
                return this._FILTOBJNAME;
            }
            set {
                this._FILTOBJNAME = value;
            }
        }

        /// <summary>
        /// Starts at 30 because FILTOBJNAME covers 30 characters from 0; 30 plus 30 puts FILTOP at
        /// 60.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="FILTATTRNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("FILTATTRNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FILTATTRNAME {
            get {
                return this._FILTATTRNAME;
            }
            set {
                this._FILTATTRNAME = value;
            }
        }

        /// <summary>
        /// FILTOP is two characters long, so LOW starts at 60 plus 2 = 62, and at 120 plus 4 = 124
        /// in the second layout.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="FILTOP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=60, Offset2=120)]
        [System.Xml.Serialization.XmlElementAttribute("FILTOP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FILTOP {
            get {
                return this._FILTOP;
            }
            set {
                this._FILTOP = value;
            }
        }

        /// <summary>
        /// LOW and HIGH both have Length 70, so a value that fits one fits the other.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="LOW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=62, Offset2=124)]
        [System.Xml.Serialization.XmlElementAttribute("LOW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LOW {
            get {
                return this._LOW;
            }
            set {
                this._LOW = value;
            }
        }

        /// <summary>
        /// The last field. Its end, 132 + 70 = 202, must stay equal to the class Length, and 264 +
        /// 140 = 404 must stay equal to Length2.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="HIGH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=132, Offset2=264)]
        [System.Xml.Serialization.XmlElementAttribute("HIGH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string HIGH {
            get {
                return this._HIGH;
            }
            set {
                this._HIGH = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_FILTER rows. Its members work on the inherited List in the same way as
    /// the other tables.
    /// </summary>
    [System.Serializable()]
    public class RSZW_FILTERTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_FILTER);
        }

        /// <summary>
        /// Each call builds a new filter row with all five fields null.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_FILTER();
        }
        
        /// <summary>
        /// Typed positional access. The getter casts back to RSZW_FILTER.
        /// </summary>
        public RSZW_FILTER this[int index] 
        {
            get 
            {
                return (RSZW_FILTER)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_FILTER value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_FILTER value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_FILTER value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_FILTER value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_FILTER value) 
        {
            List.Remove(value);
        }

        /// <summary>
        /// Copies the filter rows into a typed array through ICollection.CopyTo, starting at index.
        /// </summary>
        public void CopyTo(RSZW_FILTER[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// The largest record here: one character field of 1024 covers the whole structure, and takes
    /// 2048 in the second layout.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_IPAR_ESCAPE", Length=1024, Length2=2048)]
    public class RSZW_IPAR_ESCAPE : SAP.Connector.SAPStructure {

        private string _STRVALUE;

        /// <summary>
        /// STRVALUE alone spans the record, so its Length and Offset match the class lengths
        /// exactly. Anything added after it would start at 1024.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="STRVALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1024, Length2=2048, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("STRVALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string STRVALUE {
            get {
                return this._STRVALUE;
            }
            set {
                this._STRVALUE = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_IPAR_ESCAPE rows, with the same members as the other tables.
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_ESCAPETable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_ESCAPE);
        }

        public override Object CreateNewRow() {
            return new RSZW_IPAR_ESCAPE();
        }
        
        /// <summary>
        /// The getter casts the element at index to RSZW_IPAR_ESCAPE.
        /// </summary>
        public RSZW_IPAR_ESCAPE this[int index] 
        {
            get 
            {
                return (RSZW_IPAR_ESCAPE)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_IPAR_ESCAPE value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_IPAR_ESCAPE value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_IPAR_ESCAPE value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_IPAR_ESCAPE value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_IPAR_ESCAPE value) 
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_IPAR_ESCAPE[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// ITEMID takes 30 characters at 0 and ENQUEUE_MODE follows at 30, so the record is 30 + 1 = 31
    /// long (62 in the second layout).
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_IPAR_ITEMGET", Length=31, Length2=62)]
    public class RSZW_IPAR_ITEMGET : SAP.Connector.SAPStructure {

        private string _ITEMID;

        private string _ENQUEUE_MODE;

        [SAP.Connector.RfcFieldAttribute(AbapName="ITEMID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("ITEMID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ITEMID {
            get {
                return this._ITEMID;
            }
            set {
                this._ITEMID = value;
            }
        }

        /// <summary>
        /// Sits right after ITEMID. Its end, 30 + 1 = 31, matches the class Length.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("ENQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ENQUEUE_MODE {
            get {
                return this._ENQUEUE_MODE;
            }
            set {
                this._ENQUEUE_MODE = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_IPAR_ITEMGET rows.
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_ITEMGETTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_ITEMGET);
        }

        /// <summary>
        /// A new row starts with ITEMID and ENQUEUE_MODE null.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_IPAR_ITEMGET();
        }
        
        public RSZW_IPAR_ITEMGET this[int index] 
        {
            get 
            {
                return (RSZW_IPAR_ITEMGET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_IPAR_ITEMGET value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_IPAR_ITEMGET value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_IPAR_ITEMGET value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_IPAR_ITEMGET value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_IPAR_ITEMGET value) 
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_IPAR_ITEMGET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Starts with ITEMID at Offset 0, as RSZW_IPAR_ITEMGET does. Here ENQUEUE_MODE moves from 30
    /// to 32, because IS_NEW and DEQUEUE_MODE sit at 30 and 31, so the record is 30 + 3 = 33 long.
    /// Code that copies between the two types has to match fields by name, not by offset.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_IPAR_ITEMSET", Length=33, Length2=66)]
    public class RSZW_IPAR_ITEMSET : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of ITEMID. It and the three flag fields stay null until set.
        /// </summary>
        private string _ITEMID;

        private string _IS_NEW;

        private string _DEQUEUE_MODE;

        private string _ENQUEUE_MODE;

        [SAP.Connector.RfcFieldAttribute(AbapName="ITEMID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("ITEMID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ITEMID {
            get {
                return this._ITEMID;
            }
            set {
                this._ITEMID = value;
            }
        }

        /// <summary>
        /// IS_NEW follows ITEMID at 30 (60 in the second layout).
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="IS_NEW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("IS_NEW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IS_NEW {
            get {
                return this._IS_NEW;
            }
            set {
                this._IS_NEW = value;
            }
        }

        /// <summary>
        /// At 31, between IS_NEW and ENQUEUE_MODE.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="DEQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        [System.Xml.Serialization.XmlElementAttribute("DEQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DEQUEUE_MODE {
            get {
                return this._DEQUEUE_MODE;
            }
            set {
                this._DEQUEUE_MODE = value;
            }
        }

        /// <summary>
        /// The last field: 32 + 1 = 33, the class Length, and 64 + 2 = 66, the class Length2.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
        [System.Xml.Serialization.XmlElementAttribute("ENQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ENQUEUE_MODE {
            get {
                return this._ENQUEUE_MODE;
            }
            set {
                this._ENQUEUE_MODE = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_IPAR_ITEMSET rows, built like the other tables.
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_ITEMSETTable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_ITEMSET);
        }

        public override Object CreateNewRow() {
            return new RSZW_IPAR_ITEMSET();
        }
        
        public RSZW_IPAR_ITEMSET this[int index] 
        {
            get 
            {
                return (RSZW_IPAR_ITEMSET)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        /// <summary>
        /// Appends the row and returns the index that List.Add reports.
        /// </summary>
        public int Add(RSZW_IPAR_ITEMSET value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_IPAR_ITEMSET value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_IPAR_ITEMSET value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_IPAR_ITEMSET value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_IPAR_ITEMSET value) 
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_IPAR_ITEMSET[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Three leading fields, ROLE at 0–29, NODE at 30–39 and SAP_GUID at 40–71, are followed by
    /// fourteen one-character fields packed at Offsets 72 through 85. The last of these ends at 85
    /// + 1 = 86, the class Length, and at 170 + 2 = 172, the class Length2.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZW_IPAR_OBJ_DELETE", Length=86, Length2=172)]
    public class RSZW_IPAR_OBJ_DELETE : SAP.Connector.SAPStructure {

        /// <summary>
        /// Backing field of ROLE. All seventeen backing fields of this class stay null until set.
        /// </summary>
        private string _ROLE;

        private string _NODE;

        private string _SAP_GUID;

        private string _WITH_ALL_REF;

        private string _WORKBOOK;

        private string _URL;

        private string _FOLDER;

        private string _DOCUMENT;

        private string _SHORTCUT;

        private string _WEB_REPORT;

        private string _QUERY;

        private string _INFOSET_QUERY;

        private string _CRYSTAL_REPORT;

        private string _MINIAPP;

        private string _TRANSACTION;

        private string _TEMPLATE;

        private string _ITEM_LIBRARY;

        [SAP.Connector.RfcFieldAttribute(AbapName="ROLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("ROLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ROLE {
            get {
                return this._ROLE;
            }
            set {
                this._ROLE = value;
            }
        }

        /// <summary>
        /// NODE is declared RFCTYPE_NUM rather than CHAR, yet it is held as a string like the other
        /// fields. Its ten positions at 30–39 push SAP_GUID to Offset 40.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="NODE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("NODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NODE {
            get {
                return this._NODE;
            }
            set {
                this._NODE = value;
            }
        }

        /// <summary>
        /// Its 32 characters at 40 end at 72, which is where WITH_ALL_REF begins.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="SAP_GUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=40, Offset2=80)]
        [System.Xml.Serialization.XmlElementAttribute("SAP_GUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SAP_GUID {
            get {
                return this._SAP_GUID;
            }
            set {
                this._SAP_GUID = value;
            }
        }

        /// <summary>
        /// The first of the fourteen one-character fields. Each one after it sits exactly one
        /// position later, 73 through 85.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="WITH_ALL_REF", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=72, Offset2=144)]
        [System.Xml.Serialization.XmlElementAttribute("WITH_ALL_REF", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WITH_ALL_REF {
            get {
                return this._WITH_ALL_REF;
            }
            set {
                this._WITH_ALL_REF = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="WORKBOOK", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=73, Offset2=146)]
        [System.Xml.Serialization.XmlElementAttribute("WORKBOOK", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WORKBOOK {
            get {
                return this._WORKBOOK;
            }
            set {
                this._WORKBOOK = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="URL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=74, Offset2=148)]
        [System.Xml.Serialization.XmlElementAttribute("URL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string URL {
            get {
                return this._URL;
            }
            set {
                this._URL = value;
            }
        }

        /// <summary>
        /// FOLDER sits at 75, between URL at 74 and DOCUMENT at 76. Inserting a field among these
        /// flags shifts every later offset by its length.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="FOLDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=75, Offset2=150)]
        [System.Xml.Serialization.XmlElementAttribute("FOLDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FOLDER {
            get {
                return this._FOLDER;
            }
            set {
                this._FOLDER = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="DOCUMENT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=76, Offset2=152)]
        [System.Xml.Serialization.XmlElementAttribute("DOCUMENT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DOCUMENT {
            get {
                return this._DOCUMENT;
            }
            set {
                this._DOCUMENT = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="SHORTCUT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=77, Offset2=154)]
        [System.Xml.Serialization.XmlElementAttribute("SHORTCUT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SHORTCUT {
            get {
                return this._SHORTCUT;
            }
            set {
                this._SHORTCUT = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="WEB_REPORT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=78, Offset2=156)]
        [System.Xml.Serialization.XmlElementAttribute("WEB_REPORT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WEB_REPORT {
            get {
                return this._WEB_REPORT;
            }
            set {
                this._WEB_REPORT = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="QUERY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=79, Offset2=158)]
        [System.Xml.Serialization.XmlElementAttribute("QUERY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string QUERY {
            get {
                return this._QUERY;
            }
            set {
                this._QUERY = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="INFOSET_QUERY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=80, Offset2=160)]
        [System.Xml.Serialization.XmlElementAttribute("INFOSET_QUERY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string INFOSET_QUERY {
            get {
                return this._INFOSET_QUERY;
            }
            set {
                this._INFOSET_QUERY = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="CRYSTAL_REPORT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=81, Offset2=162)]
        [System.Xml.Serialization.XmlElementAttribute("CRYSTAL_REPORT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CRYSTAL_REPORT {
            get {
                return this._CRYSTAL_REPORT;
            }
            set {
                this._CRYSTAL_REPORT = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="MINIAPP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=82, Offset2=164)]
        [System.Xml.Serialization.XmlElementAttribute("MINIAPP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MINIAPP {
            get {
                return this._MINIAPP;
            }
            set {
                this._MINIAPP = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="TRANSACTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=83, Offset2=166)]
        [System.Xml.Serialization.XmlElementAttribute("TRANSACTION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TRANSACTION {
            get {
                return this._TRANSACTION;
            }
            set {
                this._TRANSACTION = value;
            }
        }

        [SAP.Connector.RfcFieldAttribute(AbapName="TEMPLATE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=84, Offset2=168)]
        [System.Xml.Serialization.XmlElementAttribute("TEMPLATE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEMPLATE {
            get {
                return this._TEMPLATE;
            }
            set {
                this._TEMPLATE = value;
            }
        }

        /// <summary>
        /// The last field. It must end at 86 (172 in the second layout), the lengths declared on
        /// the class.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="ITEM_LIBRARY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=85, Offset2=170)]
        [System.Xml.Serialization.XmlElementAttribute("ITEM_LIBRARY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ITEM_LIBRARY {
            get {
                return this._ITEM_LIBRARY;
            }
            set {
                this._ITEM_LIBRARY = value;
            }
        }
    }

    /// <summary>
    /// Typed table for RSZW_IPAR_OBJ_DELETE rows, with the same members as the other tables.
    /// </summary>
    [System.Serializable()]
    public class RSZW_IPAR_OBJ_DELETETable : SAP.Connector.SAPTable {

        public override System.Type GetElementType() {
            return typeof(RSZW_IPAR_OBJ_DELETE);
        }

        /// <summary>
        /// Each call builds a new row with all seventeen fields null.
        /// </summary>
        public override Object CreateNewRow() {
            return new RSZW_IPAR_OBJ_DELETE();
        }
        
        public RSZW_IPAR_OBJ_DELETE this[int index] 
        {
            get 
            {
                return (RSZW_IPAR_OBJ_DELETE)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
            
        public int Add(RSZW_IPAR_OBJ_DELETE value) 
        {
            return List.Add(value);
        }
            
        public void Insert(int index, RSZW_IPAR_OBJ_DELETE value) 
        {
            List.Insert(index, value);
        }
            
        public int IndexOf(RSZW_IPAR_OBJ_DELETE value) 
        {
            return List.IndexOf(value);
        }
            
        public bool Contains(RSZW_IPAR_OBJ_DELETE value) 
        {
            return List.Contains(value);
        }
            
        public void Remove(RSZW_IPAR_OBJ_DELETE value) 
        {
            List.Remove(value);
        }

        /// <summary>
        /// Copies the rows into a typed array from index onward. The array needs at least index
        /// plus the row count slots.
        /// </summary>
        public void CopyTo(RSZW_IPAR_OBJ_DELETE[] array, int index) 
        {
            ((System.Collections.ICollection)List).CopyTo(array, index);
        }
    }
}
