/*
 * Maps three ABAP structures, BAPI6111CD, BAPICONTEN and BAPIRET2, to .NET classes for the SAP
 * .NET Connector, and pairs each with a typed table class so that rows can be passed as table
 * parameters. Each structure class keeps its values in plain private fields. RfcStructureAttribute
 * and RfcFieldAttribute give the ABAP name, RFC type, length and byte offset of every field in two
 * layouts, Length/Offset and Length2/Offset2, so the connector can lay the fields out in a flat
 * record. XmlElementAttribute lets XmlSerializer write the same objects with unqualified element
 * names. Each table class wraps the inherited List with casts to one row type, and its overrides
 * tell the SAPTable base which row type it holds and how to build an empty row.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using SAP.Connector;
    using System.Web.Services;
    using System.Xml.Serialization;
    using System;
    
    
    /// <summary>
    /// Row type for BAPI6111CD, whose properties only get and set backing fields, so all layout
    /// rules sit in the attributes. Fields chain without gaps, because each Offset is the previous
    /// Offset plus its Length: CELL_ORDINAL at 0 with length 6 puts VALUE at 6, and VALUE's 22 puts
    /// FORMATTED_VALUE at 28. BACK_COLOR, the last field, starts at 81 with length 8 and ends at
    /// 89, the structure Length. In the second layout it ends at 162 + 16 = 178, which is Length2.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="BAPI6111CD", Length=89, Length2=178)]
    public class BAPI6111CD : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Every member is a string, including CELL_ORDINAL, which the attribute declares as
        /// RFCTYPE_NUM, so numeric values are held as text and are not parsed here.
        /// </summary>
        private string _CELL_ORDINAL;
        
        private string _VALUE;
        
        private string _FORMATTED_VALUE;
        
        private string _VALUE_TYPE;
        
        private string _CURRENCY;
        
        private string _UNIT;
        
        private string _MWKZ;
        
        private string _NUM_SCALE;
        
        private string _NUM_PREC;
        
        private string _CELL_STATUS;
        
        private string _BACK_COLOR;
        
        /// <summary>
        /// In the second layout every CHAR or NUM field takes twice its first-layout length, so 6
        /// becomes 12 here. Every offset doubles with it, which keeps the two layouts in step field
        /// by field.
        /// </summary>
        [XmlElementAttribute("CELL_ORDINAL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CELL_ORDINAL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=0, Offset2=0)]
        public string CELL_ORDINAL {
            get {
                return this._CELL_ORDINAL;
            }
            set {
                this._CELL_ORDINAL = value;
            }
        }
        
        [XmlElementAttribute("VALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="VALUE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=22, Length2=44, Offset=6, Offset2=12)]
        public string VALUE {
            get {
                return this._VALUE;
            }
            set {
                this._VALUE = value;
            }
        }
        
        /// <summary>
        /// FORMATTED_VALUE starts at 6 + 22 = 28 (56 in the second layout) and is 40 long, so it
        /// ends at 68, where VALUE_TYPE begins.
        /// </summary>
        [XmlElementAttribute("FORMATTED_VALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FORMATTED_VALUE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=28, Offset2=56)]
        public string FORMATTED_VALUE {
            get {
                return this._FORMATTED_VALUE;
            }
            set {
                this._FORMATTED_VALUE = value;
            }
        }
        
        [XmlElementAttribute("VALUE_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="VALUE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=68, Offset2=136)]
        public string VALUE_TYPE {
            get {
                return this._VALUE_TYPE;
            }
            set {
                this._VALUE_TYPE = value;
            }
        }
        
        /// <summary>
        /// CURRENCY (5) and UNIT (3) fill the gap between the single-character fields: 69 + 5 = 74
        /// and 74 + 3 = 77, where MWKZ starts.
        /// </summary>
        [XmlElementAttribute("CURRENCY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CURRENCY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=5, Length2=10, Offset=69, Offset2=138)]
        public string CURRENCY {
            get {
                return this._CURRENCY;
            }
            set {
                this._CURRENCY = value;
            }
        }
        
        [XmlElementAttribute("UNIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="UNIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=74, Offset2=148)]
        public string UNIT {
            get {
                return this._UNIT;
            }
            set {
                this._UNIT = value;
            }
        }
        
        [XmlElementAttribute("MWKZ", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MWKZ", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=77, Offset2=154)]
        public string MWKZ {
            get {
                return this._MWKZ;
            }
            set {
                this._MWKZ = value;
            }
        }
        
        /// <summary>
        /// NUM_SCALE, NUM_PREC and CELL_STATUS occupy one character each, at offsets 78, 79 and 80.
        /// The setters store whatever string is given, without trimming or padding it to that
        /// width.
        /// </summary>
        [XmlElementAttribute("NUM_SCALE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="NUM_SCALE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=78, Offset2=156)]
        public string NUM_SCALE {
            get {
                return this._NUM_SCALE;
            }
            set {
                this._NUM_SCALE = value;
            }
        }
        
        [XmlElementAttribute("NUM_PREC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="NUM_PREC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=79, Offset2=158)]
        public string NUM_PREC {
            get {
                return this._NUM_PREC;
            }
            set {
                this._NUM_PREC = value;
            }
        }
        
        [XmlElementAttribute("CELL_STATUS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CELL_STATUS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=80, Offset2=160)]
        public string CELL_STATUS {
            get {
                return this._CELL_STATUS;
            }
            set {
                this._CELL_STATUS = value;
            }
        }
        
        [XmlElementAttribute("BACK_COLOR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="BACK_COLOR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=81, Offset2=162)]
        public string BACK_COLOR {
            get {
                return this._BACK_COLOR;
            }
            set {
                this._BACK_COLOR = value;
            }
        }
    }
    
    /// <summary>
    /// Typed collection of BAPI6111CD rows. The two overrides name the row class and build a blank
    /// row for the SAPTable base. The other members forward to the inherited List, and the indexer
    /// casts each stored object back to BAPI6111CD.
    /// </summary>
    [Serializable()]
    public class BAPI6111CDTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(BAPI6111CD);
        }
        
        /// <summary>
        /// A new row starts with every string field null, because the class assigns no initial
        /// values.
        /// </summary>
        public override object CreateNewRow() {
            return new BAPI6111CD();
        }
        
        public BAPI6111CD this[int index] {
            get {
                return ((BAPI6111CD)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the zero-based position at which the row was stored, as reported by List.Add.
        /// </summary>
        public int Add(BAPI6111CD value) {
            return List.Add(value);
        }
        
        public void Insert(int index, BAPI6111CD value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(BAPI6111CD value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(BAPI6111CD value) {
            return List.Contains(value);
        }
        
        public void Remove(BAPI6111CD value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies the rows into array starting at index, so the array needs room for every row from
        /// that position onward.
        /// </summary>
        public void CopyTo(BAPI6111CD[] array, int index) {
            List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Single-field structure whose LINE is a raw block of 1022 bytes. Length and Length2 are equal
    /// here because the RFCTYPE_BYTE field is not doubled in the second layout, unlike the
    /// character fields in the other two structures.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="BAPICONTEN", Length=1022, Length2=1022)]
    public class BAPICONTEN : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// The getter returns this array itself and the setter keeps the caller's array, so a
        /// change made through either reference also changes this row.
        /// </summary>
        private byte[] _LINE;
        
        [RfcFieldAttribute(AbapName="LINE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BYTE, Length=1022, Length2=1022, Offset=0, Offset2=0)]
        [XmlElementAttribute("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public byte[] LINE {
            get {
                return this._LINE;
            }
            set {
                this._LINE = value;
            }
        }
    }
    
    /// <summary>
    /// Same typed wrapper as BAPI6111CDTable, applied to BAPICONTEN rows. CreateNewRow returns a
    /// row whose LINE is null until it is assigned.
    /// </summary>
    [Serializable()]
    public class BAPICONTENTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(BAPICONTEN);
        }
        
        public override object CreateNewRow() {
            return new BAPICONTEN();
        }
        
        public BAPICONTEN this[int index] {
            get {
                return ((BAPICONTEN)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(BAPICONTEN value) {
            return List.Add(value);
        }
        
        public void Insert(int index, BAPICONTEN value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(BAPICONTEN value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(BAPICONTEN value) {
            return List.Contains(value);
        }
        
        public void Remove(BAPICONTEN value) {
            List.Remove(value);
        }
        
        public void CopyTo(BAPICONTEN[] array, int index) {
            List.CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Row type for BAPIRET2. Fields chain end to end from TYPE at 0 until PARAMETER ends at 470 +
    /// 32 = 502. ROW then starts at 504, which leaves two unused bytes so that the four-byte
    /// integer begins on a multiple of four. FIELD follows at 508, and SYSTEM ends at 538 + 10 =
    /// 548, the structure Length.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="BAPIRET2", Length=548, Length2=1088)]
    public class BAPIRET2 : SAP.Connector.SAPStructure {
        
        private string _TYPE;
        
        private string _ID;
        
        private string _NUMBER;
        
        private string _MESSAGE;
        
        private string _LOG_NO;
        
        private string _LOG_MSG_NO;
        
        private string _MESSAGE_V1;
        
        private string _MESSAGE_V2;
        
        private string _MESSAGE_V3;
        
        private string _MESSAGE_V4;
        
        private string _PARAMETER;
        
        /// <summary>
        /// ROW is the only member that is not a string. It maps to RFCTYPE_INT with length 4 in
        /// both layouts and stays 0 until it is set.
        /// </summary>
        private int _ROW;
        
        private string _FIELD;
        
        private string _SYSTEM;
        
        [RfcFieldAttribute(AbapName="TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [XmlElementAttribute("TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TYPE {
            get {
                return this._TYPE;
            }
            set {
                this._TYPE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=1, Offset2=2)]
        [XmlElementAttribute("ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ID {
            get {
                return this._ID;
            }
            set {
                this._ID = value;
            }
        }
        
        /// <summary>
        /// NUMBER is declared as RFCTYPE_NUM but typed as string, like LOG_MSG_NO below. Its three
        /// digits (six in the second layout) are therefore carried as text.
        /// </summary>
        [RfcFieldAttribute(AbapName="NUMBER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=21, Offset2=42)]
        [XmlElementAttribute("NUMBER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NUMBER {
            get {
                return this._NUMBER;
            }
            set {
                this._NUMBER = value;
            }
        }
        
        /// <summary>
        /// MESSAGE is the widest field, 220 long. It starts at 24, directly after NUMBER (21 + 3),
        /// and ends at 244, where LOG_NO begins.
        /// </summary>
        [XmlElementAttribute("MESSAGE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=24, Offset2=48)]
        public string MESSAGE {
            get {
                return this._MESSAGE;
            }
            set {
                this._MESSAGE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="LOG_NO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=244, Offset2=488)]
        [XmlElementAttribute("LOG_NO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LOG_NO {
            get {
                return this._LOG_NO;
            }
            set {
                this._LOG_NO = value;
            }
        }
        
        [XmlElementAttribute("LOG_MSG_NO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="LOG_MSG_NO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=264, Offset2=528)]
        public string LOG_MSG_NO {
            get {
                return this._LOG_MSG_NO;
            }
            set {
                this._LOG_MSG_NO = value;
            }
        }
        
        /// <summary>
        /// MESSAGE_V1 to MESSAGE_V4 are four equal 50-character slots. They sit exactly 50 apart in
        /// the first layout (270, 320, 370, 420) and 100 apart in the second.
        /// </summary>
        [XmlElementAttribute("MESSAGE_V1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MESSAGE_V1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=270, Offset2=540)]
        public string MESSAGE_V1 {
            get {
                return this._MESSAGE_V1;
            }
            set {
                this._MESSAGE_V1 = value;
            }
        }
        
        [XmlElementAttribute("MESSAGE_V2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MESSAGE_V2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=320, Offset2=640)]
        public string MESSAGE_V2 {
            get {
                return this._MESSAGE_V2;
            }
            set {
                this._MESSAGE_V2 = value;
            }
        }
        
        [XmlElementAttribute("MESSAGE_V3", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MESSAGE_V3", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=370, Offset2=740)]
        public string MESSAGE_V3 {
            get {
                return this._MESSAGE_V3;
            }
            set {
                this._MESSAGE_V3 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MESSAGE_V4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=420, Offset2=840)]
        [XmlElementAttribute("MESSAGE_V4", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MESSAGE_V4 {
            get {
                return this._MESSAGE_V4;
            }
            set {
                this._MESSAGE_V4 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="PARAMETER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=470, Offset2=940)]
        [XmlElementAttribute("PARAMETER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARAMETER {
            get {
                return this._PARAMETER;
            }
            set {
                this._PARAMETER = value;
            }
        }
        
        /// <summary>
        /// In the second layout PARAMETER ends at 940 + 64 = 1004, which is already a multiple of
        /// four, so ROW follows with no gap. The two layouts therefore differ in padding as well as
        /// in scale, and Offset2 cannot be derived by simply doubling Offset here, since 504 × 2 is
        /// not 1004.
        /// </summary>
        [XmlElementAttribute("ROW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ROW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=504, Offset2=1004)]
        public int ROW {
            get {
                return this._ROW;
            }
            set {
                this._ROW = value;
            }
        }
        
        [XmlElementAttribute("FIELD", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FIELD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=508, Offset2=1008)]
        public string FIELD {
            get {
                return this._FIELD;
            }
            set {
                this._FIELD = value;
            }
        }
        
        /// <summary>
        /// SYSTEM is the final field. Its second-layout end, 1068 + 20 = 1088, equals Length2, so
        /// any field added after it would change both structure lengths.
        /// </summary>
        [RfcFieldAttribute(AbapName="SYSTEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=538, Offset2=1068)]
        [XmlElementAttribute("SYSTEM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SYSTEM {
            get {
                return this._SYSTEM;
            }
            set {
                this._SYSTEM = value;
            }
        }
    }
    
    /// <summary>
    /// Typed collection of BAPIRET2 rows, built the same way as the other two tables. The indexer
    /// casts each stored object back to BAPIRET2, and the rest of the members forward to the
    /// inherited List.
    /// </summary>
    [Serializable()]
    public class BAPIRET2Table : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(BAPIRET2);
        }
        
        public override object CreateNewRow() {
            // A blank row has null strings and ROW set to 0.
            return new BAPIRET2();
        }
        
        public BAPIRET2 this[int index] {
            get {
                return ((BAPIRET2)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(BAPIRET2 value) {
            return List.Add(value);
        }
        
        public void Insert(int index, BAPIRET2 value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(BAPIRET2 value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(BAPIRET2 value) {
            return List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first entry that List matches against value. It does nothing if there is no
        /// match.
        /// </summary>
        public void Remove(BAPIRET2 value) {
            List.Remove(value);
        }
        
        public void CopyTo(BAPIRET2[] array, int index) {
            List.CopyTo(array, index);
        }
    }
}
