/*
 * Typed wrappers for two remote SAP function modules, plus the row structures and row tables that
 * carry their data. Each wrapper method packs its input values and tables into an object array,
 * hands it to the inherited SAPInvoke under the module name, and unpacks the returned array by
 * position into its out and ref parameters. Each structure class holds one field per ABAP
 * component, with attributes giving the ABAP name, RFC type, length and offset in two layouts.
 * Each table class is a strongly typed list of one structure type built on SAPTable.
 */
namespace dramevel.bi.et.Communication.RZX0
{
    using SAPConnector = SAP.Connector;
    using System.Web.Services.Protocols;

    public partial class BExGeneratedRZX0 : SAPConnector.SAPClient {

        /// <summary>
        /// Calls RSZ_X_COMPONENT_LIST_GET. The three string inputs go only one way and E_SUBRC only
        /// comes back, while all four tables are marked BOTH: they are sent in and then replaced by
        /// what the call returns. Only E_T_COMP_F4 has Optional=false. The method is virtual, so a
        /// subclass can replace the remote call. The XML element names are not spelled like the
        /// ABAP names, so the two must be kept apart when the code is edited.
        /// </summary>
        [SAPConnector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_LIST_GET")]
        [SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_LIST_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_LIST_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_COMPONENT_LIST_GET.Response")]
        public virtual void RSZ_X_COMPONENT_LIST_GET([SAPConnector.RfcParameterAttribute(AbapName="I_DEFTP", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.IMPORTING, Length=3, Length2=6)] [System.Xml.Serialization.XmlElementAttribute("I_--5fDEFTP", IsNullable = false, Namespace = "")] string I_DEFTP, [SAPConnector.RfcParameterAttribute(AbapName="I_LANGU", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.IMPORTING, Length=1, Length2=2)] [System.Xml.Serialization.XmlElementAttribute("I_--5fLANGU", IsNullable = false, Namespace = "")] string I_LANGU, [SAPConnector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.IMPORTING, Length=1, Length2=2)] [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable = false, Namespace = "")] string I_OBJVERS, [SAPConnector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAPConnector.RFCINOUT.EXPORTING, Length=4, Length2=4)] [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable = false, Namespace = "")] out int E_SUBRC, [SAPConnector.RfcParameterAttribute(AbapName="E_T_COMP_F4", RfcType=SAPConnector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAPConnector.RFCINOUT.BOTH)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable = false)] [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fCOMP_--5fF4", IsNullable = false, Namespace = "")] ref RSZ_X_TREECONTENTTable E_T_COMP_F4, [SAPConnector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAPConnector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAPConnector.RFCINOUT.BOTH)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable = false)] [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable = false, Namespace = "")] ref RSZX_EPAR_COMP_LIST_GETTable E_T_PARAMS, [SAPConnector.RfcParameterAttribute(AbapName="E_T_TREESTRUCTURE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAPConnector.RFCINOUT.BOTH)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable = false)] [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable = false, Namespace = "")] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [SAPConnector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAPConnector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAPConnector.RFCINOUT.BOTH)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable = false)] [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable = false, Namespace = "")] ref RSZX_IPAR_COMP_LIST_GETTable I_T_PARAMS) {
            // The request array holds the seven sent values in declaration order: the three
            // imports, then the four tables. E_SUBRC is left out because it is export-only.
            // Adding, removing or reordering a parameter means changing this array and the index
            // reads below together.
            object[] _RetVal = this.SAPInvoke("RSZ_X_COMPONENT_LIST_GET", new object[] {
                        I_DEFTP,
                        I_LANGU,
                        I_OBJVERS,
                        E_T_COMP_F4,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // The result array is read by position: slot 0 is the export-only E_SUBRC and slots 1
            // to 4 are the four BOTH tables in the order they were sent. The (int) cast unboxes
            // slot 0, so anything other than a boxed int there throws. If SAPInvoke throws
            // instead, none of these assignments run.
            E_SUBRC = ((int)(_RetVal[0]));
            // Each ref table is rebound to the object in its result slot, so after the call the
            // caller's variable refers to whatever came back, not necessarily the table it passed
            // in. A slot holding another type makes the cast throw InvalidCastException.
            E_T_COMP_F4 = ((RSZ_X_TREECONTENTTable)(_RetVal[1]));
            E_T_PARAMS = ((RSZX_EPAR_COMP_LIST_GETTable)(_RetVal[2]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(_RetVal[3]));
            // I_T_PARAMS is also declared BOTH, so it is overwritten from slot 4 like the other
            // tables, even though its name suggests an input.
            I_T_PARAMS = ((RSZX_IPAR_COMP_LIST_GETTable)(_RetVal[4]));
        }

        /// <summary>
        /// Calls RSZ_X_CURRENCY_POPUP_GET with one five-character input and four export-only
        /// results. The RFC attributes give widths of 1 for E_CANCELED, 5 for E_CURRENCY and 40 for
        /// E_TXTLG. E_SUBRC is a four-byte INT in both layouts. The method is virtual like its
        /// neighbour.
        /// </summary>
        [SAPConnector.RfcMethodAttribute(AbapName="RSZ_X_CURRENCY_POPUP_GET")]
        [SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_CURRENCY_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_CURRENCY_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_CURRENCY_POPUP_GET.Response")]
        public virtual void RSZ_X_CURRENCY_POPUP_GET([SAPConnector.RfcParameterAttribute(AbapName="I_CURRENCY", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.IMPORTING, Length=5, Length2=10)] [System.Xml.Serialization.XmlElementAttribute("I_--5fCURRENCY", IsNullable = false, Namespace = "")] string I_CURRENCY, [SAPConnector.RfcParameterAttribute(AbapName="E_CANCELED", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.EXPORTING, Length=1, Length2=2)] [System.Xml.Serialization.XmlElementAttribute("E_--5fCANCELED", IsNullable = false, Namespace = "")] out string E_CANCELED, [SAPConnector.RfcParameterAttribute(AbapName="E_CURRENCY", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.EXPORTING, Length=5, Length2=10)] [System.Xml.Serialization.XmlElementAttribute("E_--5fCURRENCY", IsNullable = false, Namespace = "")] out string E_CURRENCY, [SAPConnector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAPConnector.RFCINOUT.EXPORTING, Length=4, Length2=4)] [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable = false, Namespace = "")] out int E_SUBRC, [SAPConnector.RfcParameterAttribute(AbapName="E_TXTLG", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAPConnector.RFCINOUT.EXPORTING, Length=40, Length2=80)] [System.Xml.Serialization.XmlElementAttribute("E_--5fTXTLG", IsNullable = false, Namespace = "")] out string E_TXTLG) {
            // Only I_CURRENCY is sent. The call has no tables and nothing marked BOTH, so the
            // request array has one element.
            object[] _RetVal = this.SAPInvoke("RSZ_X_CURRENCY_POPUP_GET", new object[] {
                        I_CURRENCY});
            // The four out values come back in slots 0 to 3 in the order they are declared:
            // E_CANCELED, E_CURRENCY, E_SUBRC, E_TXTLG. Unlike the other method, E_SUBRC here sits
            // in slot 2, not slot 0, because its position among the exports is what counts.
            E_CANCELED = ((string)(_RetVal[0]));
            E_CURRENCY = ((string)(_RetVal[1]));
            // Unboxing slot 2 needs a boxed int there. A null or a value of another type throws
            // before E_TXTLG is assigned.
            E_SUBRC = ((int)(_RetVal[2]));
            E_TXTLG = ((string)(_RetVal[3]));
        }
    }

    /// <summary>
    /// One row with a single 132-character text component. Length2 is 264, twice Length, so each
    /// character takes two bytes in the second layout. The same rule runs through every CHAR and
    /// NUM field below.
    /// </summary>
    [SAPConnector.RfcStructureAttribute(AbapName="HTMLLINE", Length=132, Length2=264)]
    [System.Serializable()]
    public class HTMLLINE : SAPConnector.SAPStructure {

        /// <summary>
        /// Backing store for TDLINE. It starts as null until set or filled by the connector.
        /// </summary>
        private string _TDLINE;

        /// <summary>
        /// Offset 0 in both layouts because it is the only component. The setter does not check
        /// length, so a string longer than 132 characters is not cut here.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TDLINE")]
        [SAPConnector.RfcFieldAttribute(AbapName="TDLINE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=0, Offset2=0)]
        public string TDLINE {
            get {
                return this._TDLINE;
            }
            set {
                this._TDLINE = value;
            }
        }
    }

    /// <summary>
    /// Typed list of HTMLLINE rows. Every member only casts or forwards to base.List, and the
    /// SAPTable base supplies the storage.
    /// </summary>
    [System.SerializableAttribute()]
    public class HTMLLINETable : SAPConnector.SAPTable {

        /// <summary>
        /// Reports the row type to the SAPTable base so it knows which structure this table holds.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(HTMLLINE);
        }

        /// <summary>
        /// Returns a fresh, empty HTMLLINE with all fields null. It is not added to the table.
        /// </summary>
        public override object CreateNewRow() {
            return new HTMLLINE();
        }

        /// <summary>
        /// The getter casts whatever base.List holds at the index. An object of another type put in
        /// through the untyped base list would make this cast throw. An index outside 0..Count-1
        /// throws from the list.
        /// </summary>
        public HTMLLINE this[int index] {
            get {
                return ((HTMLLINE)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the index the new row landed at, which is Count minus one after the add.
        /// </summary>
        public int Add(HTMLLINE value) {
            return base.List.Add(value);
        }

        /// <summary>
        /// Inserting at Count appends. Rows at and after the index move up by one.
        /// </summary>
        public void Insert(int index, HTMLLINE value) {
            base.List.Insert(index, value);
        }

        /// <summary>
        /// Gives -1 when the row is not found. Matching uses the list's own equality test.
        /// </summary>
        public int IndexOf(HTMLLINE value) {
            return base.List.IndexOf(value);
        }

        /// <summary>
        /// Same equality test as IndexOf. It is true exactly when IndexOf would not return -1.
        /// </summary>
        public bool Contains(HTMLLINE value) {
            return base.List.Contains(value);
        }

        /// <summary>
        /// Takes out the first matching row only. A row that is stored twice keeps its second copy.
        /// </summary>
        public void Remove(HTMLLINE value) {
            base.List.Remove(value);
        }

        /// <summary>
        /// Copies the rows through the non-generic ICollection view, starting at index in array.
        /// The array must have room for Count elements from that index, or the copy throws.
        /// </summary>
        public void CopyTo(HTMLLINE[] array, int index) {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Row layout RRX_ATR: eight CHAR fields, two NUM fields and two INT fields, in 172 bytes in
    /// the first layout and 328 in the second. Offsets are fixed by the attributes and must stay
    /// consistent with one another and with the ABAP structure. Changing a field's length means
    /// shifting every later offset.
    /// </summary>
    [SAPConnector.RfcStructureAttribute(AbapName="RRX_ATR", Length=172, Length2=328)]
    [System.Serializable()]
    public class RRX_ATR : SAPConnector.SAPStructure {

        /// <summary>
        /// IOBJNM is 30 characters at offset 0. With ATTRINM it fills the first 60 bytes of the
        /// first layout.
        /// </summary>
        private string _IOBJNM;

        private string _ATTRINM;

        /// <summary>
        /// ATTRITXT is 60 characters at offset 60, ending at 120 where POSIT begins.
        /// </summary>
        private string _ATTRITXT;

        /// <summary>
        /// POSIT and MA_POSIT are NUM fields, so they are kept as four-character strings of digits
        /// rather than numbers. Parse them where a number is needed.
        /// </summary>
        private string _POSIT;

        private string _HIDDEN;

        private string _IOBJPRSNT;

        /// <summary>
        /// The two INT fields here are plain ints, four bytes in both layouts, and default to 0
        /// when never set.
        /// </summary>
        private int _FLAT_POSIT;

        private int _FLAT_S_POSIT;

        private string _FLAT_S_TYP;

        private string _FLAT_S_DIR;

        /// <summary>
        /// ELTUID is 25 characters. The same width is used for ELTUID1 and ELTUID2 in RRX_CEL and
        /// for ELTUID in RRX_CON.
        /// </summary>
        private string _ELTUID;

        private string _MA_ACTIVE;

        private string _MA_POSIT;

        private string _MA_IOBJPRSNT;

        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [SAPConnector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("ATTRINM")]
        [SAPConnector.RfcFieldAttribute(AbapName="ATTRINM", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                this._ATTRINM = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("ATTRITXT")]
        [SAPConnector.RfcFieldAttribute(AbapName="ATTRITXT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
        public string ATTRITXT {
            get {
                return this._ATTRITXT;
            }
            set {
                this._ATTRITXT = value;
            }
        }

        /// <summary>
        /// Example for the first layout: ATTRITXT starts at 60 and is 60 long, giving 120 here. In
        /// the second layout it is 120 plus 120, giving 240.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("POSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=120, Offset2=240)]
        public string POSIT {
            get {
                return this._POSIT;
            }
            set {
                this._POSIT = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
        [SAPConnector.RfcFieldAttribute(AbapName="HIDDEN", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=124, Offset2=248)]
        public string HIDDEN {
            get {
                return this._HIDDEN;
            }
            set {
                this._HIDDEN = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("IOBJPRSNT")]
        [SAPConnector.RfcFieldAttribute(AbapName="IOBJPRSNT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=125, Offset2=250)]
        public string IOBJPRSNT {
            get {
                return this._IOBJPRSNT;
            }
            set {
                this._IOBJPRSNT = value;
            }
        }

        /// <summary>
        /// IOBJPRSNT ends at 126 in the first layout, but FLAT_POSIT starts at 128. The two-byte
        /// gap puts the INT field at a multiple of four. In the second layout IOBJPRSNT ends at
        /// 252, already a multiple of four, so there is no gap.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fPOSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=128, Offset2=252)]
        public int FLAT_POSIT {
            get {
                return this._FLAT_POSIT;
            }
            set {
                this._FLAT_POSIT = value;
            }
        }

        /// <summary>
        /// Follows FLAT_POSIT directly: 128 plus 4 gives 132, and 252 plus 4 gives 256.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fPOSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=132, Offset2=256)]
        public int FLAT_S_POSIT {
            get {
                return this._FLAT_S_POSIT;
            }
            set {
                this._FLAT_S_POSIT = value;
            }
        }

        /// <summary>
        /// Back to CHAR fields after the INTs: 132 plus 4 gives 136 in the first layout, and 256
        /// plus 4 gives 260 in the second.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fTYP")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_TYP", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=136, Offset2=260)]
        public string FLAT_S_TYP {
            get {
                return this._FLAT_S_TYP;
            }
            set {
                this._FLAT_S_TYP = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fDIR")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_DIR", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=137, Offset2=262)]
        public string FLAT_S_DIR {
            get {
                return this._FLAT_S_DIR;
            }
            set {
                this._FLAT_S_DIR = value;
            }
        }

        /// <summary>
        /// ELTUID starts at 138 after the two one-character flags at 136 and 137. It ends at 163 in
        /// the first layout and at 264 plus 50, or 314, in the second.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [SAPConnector.RfcFieldAttribute(AbapName="ELTUID", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=138, Offset2=264)]
        public string ELTUID {
            get {
                return this._ELTUID;
            }
            set {
                this._ELTUID = value;
            }
        }

        /// <summary>
        /// MA_ACTIVE sits right after ELTUID at 163 and 314, with no gap, because only INT fields
        /// get the four-byte placement.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fACTIVE")]
        [SAPConnector.RfcFieldAttribute(AbapName="MA_ACTIVE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=163, Offset2=314)]
        public string MA_ACTIVE {
            get {
                return this._MA_ACTIVE;
            }
            set {
                this._MA_ACTIVE = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("MA_--5fPOSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="MA_POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=164, Offset2=316)]
        public string MA_POSIT {
            get {
                return this._MA_POSIT;
            }
            set {
                this._MA_POSIT = value;
            }
        }

        /// <summary>
        /// The last field ends at 169 in the first layout and 326 in the second. The structure
        /// lengths of 172 and 328 round these up to multiples of four, leaving three and two
        /// trailing bytes.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MA_--5fIOBJPRSNT")]
        [SAPConnector.RfcFieldAttribute(AbapName="MA_IOBJPRSNT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=168, Offset2=324)]
        public string MA_IOBJPRSNT {
            get {
                return this._MA_IOBJPRSNT;
            }
            set {
                this._MA_IOBJPRSNT = value;
            }
        }
    }

    /// <summary>
    /// Typed list of RRX_ATR rows. It has the same members and behaviour as HTMLLINETable, with the
    /// casts and typed parameters switched to RRX_ATR.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_ATRTable : SAPConnector.SAPTable {

        /// <summary>
        /// Tells the SAPTable base that rows are RRX_ATR.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RRX_ATR);
        }

        /// <summary>
        /// Returns a blank RRX_ATR in which the string fields are null and FLAT_POSIT and
        /// FLAT_S_POSIT are 0. It is not added.
        /// </summary>
        public override object CreateNewRow() {
            return new RRX_ATR();
        }

        /// <summary>
        /// The getter casts to RRX_ATR and throws if the base list holds another type at that
        /// index.
        /// </summary>
        public RRX_ATR this[int index] {
            get {
                return ((RRX_ATR)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the position of the appended row.
        /// </summary>
        public int Add(RRX_ATR value) {
            return base.List.Add(value);
        }

        /// <summary>
        /// Shifts later rows up by one. An index above Count throws.
        /// </summary>
        public void Insert(int index, RRX_ATR value) {
            base.List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when absent.
        /// </summary>
        public int IndexOf(RRX_ATR value) {
            return base.List.IndexOf(value);
        }

        /// <summary>
        /// True when IndexOf would find the row.
        /// </summary>
        public bool Contains(RRX_ATR value) {
            return base.List.Contains(value);
        }

        /// <summary>
        /// Removes only the first match.
        /// </summary>
        public void Remove(RRX_ATR value) {
            base.List.Remove(value);
        }

        /// <summary>
        /// The target array needs Count free slots from index onward.
        /// </summary>
        public void CopyTo(RRX_ATR[] array, int index) {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Row layout RRX_CEL: two 25-character ids, eight one-character fields of which LAGGR is a
    /// two-digit NUM, then two INTs and two more flags. It takes 72 bytes in the first layout and
    /// 128 in the second.
    /// </summary>
    [SAPConnector.RfcStructureAttribute(AbapName="RRX_CEL", Length=72, Length2=128)]
    [System.Serializable()]
    public class RRX_CEL : SAPConnector.SAPStructure {

        private string _ELTUID1;

        private string _ELTUID2;

        /// <summary>
        /// The seven one-character fields from NUM_SCALE to NSUBR each take 1 byte in the first
        /// layout and 2 in the second. LAGGR is the one exception at 2 and 4.
        /// </summary>
        private string _NUM_SCALE;

        private string _NUM_PREC;

        private string _EMPHASIS;

        private string _PLEVEL;

        private string _CUMUL;

        private string _LAGGR;

        private string _NSUBR;

        private int _FLAT_POSIT;

        private int _FLAT_S_POSIT;

        private string _FLAT_S_TYP;

        private string _FLAT_S_DIR;

        [System.Xml.Serialization.XmlElementAttribute("ELTUID1")]
        [SAPConnector.RfcFieldAttribute(AbapName="ELTUID1", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string ELTUID1 {
            get {
                return this._ELTUID1;
            }
            set {
                this._ELTUID1 = value;
            }
        }

        /// <summary>
        /// ELTUID2 follows ELTUID1 directly: 25 and 50.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ELTUID2")]
        [SAPConnector.RfcFieldAttribute(AbapName="ELTUID2", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=25, Offset2=50)]
        public string ELTUID2 {
            get {
                return this._ELTUID2;
            }
            set {
                this._ELTUID2 = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fSCALE")]
        [SAPConnector.RfcFieldAttribute(AbapName="NUM_SCALE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=50, Offset2=100)]
        public string NUM_SCALE {
            get {
                return this._NUM_SCALE;
            }
            set {
                this._NUM_SCALE = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fPREC")]
        [SAPConnector.RfcFieldAttribute(AbapName="NUM_PREC", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=51, Offset2=102)]
        public string NUM_PREC {
            get {
                return this._NUM_PREC;
            }
            set {
                this._NUM_PREC = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("EMPHASIS")]
        [SAPConnector.RfcFieldAttribute(AbapName="EMPHASIS", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=52, Offset2=104)]
        public string EMPHASIS {
            get {
                return this._EMPHASIS;
            }
            set {
                this._EMPHASIS = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("PLEVEL")]
        [SAPConnector.RfcFieldAttribute(AbapName="PLEVEL", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=53, Offset2=106)]
        public string PLEVEL {
            get {
                return this._PLEVEL;
            }
            set {
                this._PLEVEL = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("CUMUL")]
        [SAPConnector.RfcFieldAttribute(AbapName="CUMUL", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=54, Offset2=108)]
        public string CUMUL {
            get {
                return this._CUMUL;
            }
            set {
                this._CUMUL = value;
            }
        }

        /// <summary>
        /// LAGGR is NUM with two digits, kept as a string. It spans 55 to 57 in the first layout
        /// and 110 to 114 in the second.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LAGGR")]
        [SAPConnector.RfcFieldAttribute(AbapName="LAGGR", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=55, Offset2=110)]
        public string LAGGR {
            get {
                return this._LAGGR;
            }
            set {
                this._LAGGR = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("NSUBR")]
        [SAPConnector.RfcFieldAttribute(AbapName="NSUBR", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=57, Offset2=114)]
        public string NSUBR {
            get {
                return this._NSUBR;
            }
            set {
                this._NSUBR = value;
            }
        }

        /// <summary>
        /// NSUBR ends at 58, so FLAT_POSIT is placed at 60, a multiple of four, leaving a two-byte
        /// gap. In the second layout NSUBR ends at 116, which is already aligned.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fPOSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=60, Offset2=116)]
        public int FLAT_POSIT {
            get {
                return this._FLAT_POSIT;
            }
            set {
                this._FLAT_POSIT = value;
            }
        }

        /// <summary>
        /// The second INT directly follows the first: 64 and 120.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fPOSIT")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_POSIT", RfcType=SAPConnector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=64, Offset2=120)]
        public int FLAT_S_POSIT {
            get {
                return this._FLAT_S_POSIT;
            }
            set {
                this._FLAT_S_POSIT = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fTYP")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_TYP", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=68, Offset2=124)]
        public string FLAT_S_TYP {
            get {
                return this._FLAT_S_TYP;
            }
            set {
                this._FLAT_S_TYP = value;
            }
        }

        /// <summary>
        /// The last field ends at 70 and at 128. The structure length of 72 pads the first layout
        /// to a multiple of four, while 128 needs no padding.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("FLAT_--5fS_--5fDIR")]
        [SAPConnector.RfcFieldAttribute(AbapName="FLAT_S_DIR", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=69, Offset2=126)]
        public string FLAT_S_DIR {
            get {
                return this._FLAT_S_DIR;
            }
            set {
                this._FLAT_S_DIR = value;
            }
        }
    }

    /// <summary>
    /// Typed list of RRX_CEL rows with the same members as the other table classes.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_CELTable : SAPConnector.SAPTable {

        /// <summary>
        /// Tells the SAPTable base that rows are RRX_CEL.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RRX_CEL);
        }

        /// <summary>
        /// Returns a blank, unattached RRX_CEL with null strings and zero ints.
        /// </summary>
        public override object CreateNewRow() {
            return new RRX_CEL();
        }

        /// <summary>
        /// Casts on get and throws for a foreign object or an index out of range.
        /// </summary>
        public RRX_CEL this[int index] {
            get {
                return ((RRX_CEL)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the index of the appended row.
        /// </summary>
        public int Add(RRX_CEL value) {
            return base.List.Add(value);
        }

        /// <summary>
        /// Inserting at Count is the same as Add.
        /// </summary>
        public void Insert(int index, RRX_CEL value) {
            base.List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when the row is not present.
        /// </summary>
        public int IndexOf(RRX_CEL value) {
            return base.List.IndexOf(value);
        }

        /// <summary>
        /// Uses the same equality as IndexOf.
        /// </summary>
        public bool Contains(RRX_CEL value) {
            return base.List.Contains(value);
        }

        /// <summary>
        /// Only the first matching row is removed.
        /// </summary>
        public void Remove(RRX_CEL value) {
            base.List.Remove(value);
        }

        /// <summary>
        /// Copies into the array from index onward and throws if the array is too short.
        /// </summary>
        public void CopyTo(RRX_CEL[] array, int index) {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// Row layout RRX_CON: only CHAR and NUM fields, with no INT, so there are no alignment gaps.
    /// It is 122 bytes in the first layout and 244 in the second, exactly the sum of the field
    /// widths and exactly twice as many.
    /// </summary>
    [SAPConnector.RfcStructureAttribute(AbapName="RRX_CON", Length=122, Length2=244)]
    [System.Serializable()]
    public class RRX_CON : SAPConnector.SAPStructure {

        /// <summary>
        /// ELTUID is 25 characters at offset 0, and DESCRIPTION follows it with 60 characters,
        /// ending at 85.
        /// </summary>
        private string _ELTUID;

        private string _DESCRIPTION;

        private string _ACTIVE;

        private string _CONTYPE;

        private string _EXCABSREL;

        private string _IOBJNM;

        private string _STATIC;

        private string _EXC_NO_DISP_CELL;

        private string _EXC_DISP_TUPLE;

        private string _EXC_AFT_LISTCALC;

        [System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [SAPConnector.RfcFieldAttribute(AbapName="ELTUID", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string ELTUID {
            get {
                return this._ELTUID;
            }
            set {
                this._ELTUID = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("DESCRIPTION")]
        [SAPConnector.RfcFieldAttribute(AbapName="DESCRIPTION", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=25, Offset2=50)]
        public string DESCRIPTION {
            get {
                return this._DESCRIPTION;
            }
            set {
                this._DESCRIPTION = value;
            }
        }

        /// <summary>
        /// ACTIVE begins at 85 in the first layout, the 25 of ELTUID plus the 60 of DESCRIPTION. In
        /// the second layout it begins at 170.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ACTIVE")]
        [SAPConnector.RfcFieldAttribute(AbapName="ACTIVE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=85, Offset2=170)]
        public string ACTIVE {
            get {
                return this._ACTIVE;
            }
            set {
                this._ACTIVE = value;
            }
        }

        /// <summary>
        /// CONTYPE and EXCABSREL are one-digit NUM fields kept as strings, not ints.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CONTYPE")]
        [SAPConnector.RfcFieldAttribute(AbapName="CONTYPE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=86, Offset2=172)]
        public string CONTYPE {
            get {
                return this._CONTYPE;
            }
            set {
                this._CONTYPE = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("EXCABSREL")]
        [SAPConnector.RfcFieldAttribute(AbapName="EXCABSREL", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=87, Offset2=174)]
        public string EXCABSREL {
            get {
                return this._EXCABSREL;
            }
            set {
                this._EXCABSREL = value;
            }
        }

        /// <summary>
        /// IOBJNM is 30 characters from 88, ending at 118 where STATIC begins. In the second layout
        /// it runs from 176 to 236.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [SAPConnector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=88, Offset2=176)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("STATIC")]
        [SAPConnector.RfcFieldAttribute(AbapName="STATIC", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=118, Offset2=236)]
        public string STATIC {
            get {
                return this._STATIC;
            }
            set {
                this._STATIC = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("EXC_--5fNO_--5fDISP_--5fCELL")]
        [SAPConnector.RfcFieldAttribute(AbapName="EXC_NO_DISP_CELL", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=119, Offset2=238)]
        public string EXC_NO_DISP_CELL {
            get {
                return this._EXC_NO_DISP_CELL;
            }
            set {
                this._EXC_NO_DISP_CELL = value;
            }
        }

        /// <summary>
        /// EXC_DISP_TUPLE is a one-digit NUM held as a string, like CONTYPE.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EXC_--5fDISP_--5fTUPLE")]
        [SAPConnector.RfcFieldAttribute(AbapName="EXC_DISP_TUPLE", RfcType=SAPConnector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=120, Offset2=240)]
        public string EXC_DISP_TUPLE {
            get {
                return this._EXC_DISP_TUPLE;
            }
            set {
                this._EXC_DISP_TUPLE = value;
            }
        }

        /// <summary>
        /// The last field ends at 122 and 244, matching the structure length with no trailing
        /// padding.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EXC_--5fAFT_--5fLISTCALC")]
        [SAPConnector.RfcFieldAttribute(AbapName="EXC_AFT_LISTCALC", RfcType=SAPConnector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=121, Offset2=242)]
        public string EXC_AFT_LISTCALC {
            get {
                return this._EXC_AFT_LISTCALC;
            }
            set {
                this._EXC_AFT_LISTCALC = value;
            }
        }
    }

    /// <summary>
    /// Typed list of RRX_CON rows with the same members as the other table classes.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_CONTable : SAPConnector.SAPTable {

        /// <summary>
        /// Tells the SAPTable base that rows are RRX_CON.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RRX_CON);
        }

        /// <summary>
        /// Returns a blank RRX_CON with every field null. It is not added to the table.
        /// </summary>
        public override object CreateNewRow() {
            return new RRX_CON();
        }

        /// <summary>
        /// Casts on get and throws if the base list holds a non-RRX_CON at the index.
        /// </summary>
        public RRX_CON this[int index] {
            get {
                return ((RRX_CON)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the index of the appended row.
        /// </summary>
        public int Add(RRX_CON value) {
            return base.List.Add(value);
        }

        /// <summary>
        /// Moves the rows at index and after up by one.
        /// </summary>
        public void Insert(int index, RRX_CON value) {
            base.List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when absent.
        /// </summary>
        public int IndexOf(RRX_CON value) {
            return base.List.IndexOf(value);
        }

        /// <summary>
        /// True exactly when IndexOf finds the row.
        /// </summary>
        public bool Contains(RRX_CON value) {
            return base.List.Contains(value);
        }

        /// <summary>
        /// Removes the first matching row only.
        /// </summary>
        public void Remove(RRX_CON value) {
            base.List.Remove(value);
        }

        /// <summary>
        /// The target array needs Count free slots from index onward.
        /// </summary>
        public void CopyTo(RRX_CON[] array, int index) {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
