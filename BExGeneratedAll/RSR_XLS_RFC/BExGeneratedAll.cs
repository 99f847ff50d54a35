/*
 * Wraps two remote function calls on an SAP system behind typed .NET methods, built on the SAP
 * .NET Connector's SAPClient, SAPStructure and SAPTable base types. Each call method packs its IN
 * and INOUT arguments into an object array in declaration order and hands that array to SAPInvoke
 * under the method's own name. It then unpacks the returned array by fixed position into its out
 * and ref parameters, OUT scalars first and tables after. The structure classes each describe one
 * row, and their RfcField attributes give each field's ABAP name, RFC type, and byte length and
 * offset in two layouts: one byte per character, or two. The table classes are typed wrappers over
 * SAPTable's List that tell the base which row class to create and cast rows back on read.
 */
namespace dramevel.bi.et.Communication.RSR_XLS_RFC {
    
    
    /// <summary>
    /// Client holding the two call methods; the connection they use belongs to the SAPClient base.
    /// Each method passes its .NET name, not the ABAP name from its RfcMethod attribute, to
    /// SAPInvoke, so that string and the method name go together.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    public class BExGeneratedRSR_XLS_RFC : SAP.Connector.SAPClient {
        
        /// <summary>
        /// The three constructors only forward to SAPClient, with no argument, a connection string,
        /// or an IContainer. The class declares no instance fields, so they set up nothing beyond
        /// what the base does.
        /// </summary>
        public BExGeneratedRSR_XLS_RFC() : 
                base() {
        }
        
        public BExGeneratedRSR_XLS_RFC(string connectionString) : 
                base(connectionString) {
        }
        
        public BExGeneratedRSR_XLS_RFC(System.ComponentModel.IContainer container) : 
                base(container) {
        }
        
        /// <summary>
        /// Calls RSR_NET_RESULTSET_GET with two required strings and fills four OUT ints and seven
        /// tables. E_T_Grid, E_T_Ranges, E_T_Symbols, E_T_Text and E_T_Txt_Elements are marked
        /// required INOUT, while E_T_Message and I_T_Statistic_Info are optional INOUT. Because the
        /// tables are passed by ref, the caller's variables end up pointing at whatever table
        /// objects come back in the result array, not necessarily the ones passed in.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSR_NET_RESULTSET_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSR_NET_RESULTSET_GET", ResponseElementName="RSR_NET_RESULTSET_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSR_NET_RESULTSET_GET")]
        public virtual void Rsr_Net_Resultset_Get([System.Xml.Serialization.XmlElementAttribute("I_--5fAPPLICATION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_APPLICATION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Application, [System.Xml.Serialization.XmlElementAttribute("I_--5fDATAPROVIDERNM", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_DATAPROVIDERNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Dataprovidernm, [System.Xml.Serialization.XmlElementAttribute("E_--5fEDITABLE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_EDITABLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Editable, [System.Xml.Serialization.XmlElementAttribute("E_--5fMAX_--5fX", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_X", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Max_X, [System.Xml.Serialization.XmlElementAttribute("E_--5fMAX_--5fY", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_Y", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Max_Y, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=4, Length2=4)] out int E_Subrc, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fGRID", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_XLS_GRIDTable E_T_Grid, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fMESSAGE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Message, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fRANGES", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RANGES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_RANGESTable E_T_Ranges, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fSYMBOLS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_SYMBOLS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_XLS_SYMBOLSTable E_T_Symbols, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTEXT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_TEXTTable E_T_Text, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTXT_--5fELEMENTS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TXT_ELEMENTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_TXT_SYMBOLSTable E_T_Txt_Elements, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fSTATISTIC_--5fINFO", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_Statistic_Info) {
            // Only IN and INOUT values go into the argument array, in the order they are declared.
            // The four out ints cannot be read before they are assigned, so they are left out and
            // the array holds nine items.
            object[] results = null;
            results = this.SAPInvoke("Rsr_Net_Resultset_Get", new object[] {
                        I_Application,
                        I_Dataprovidernm,
                        E_T_Grid,
                        E_T_Message,
                        E_T_Ranges,
                        E_T_Symbols,
                        E_T_Text,
                        E_T_Txt_Elements,
                        I_T_Statistic_Info});
            // Result slots 0 to 3 hold the OUT ints in declaration order. Each cast unboxes, so a
            // slot holding anything other than a boxed int throws InvalidCastException, and a null
            // slot throws NullReferenceException. Either way the method throws before any ref
            // table is reassigned, and the caller keeps its old table references.
            E_Editable = ((int)(results[0]));
            E_Max_X = ((int)(results[1]));
            E_Max_Y = ((int)(results[2]));
            E_Subrc = ((int)(results[3]));
            // Slots 4 to 10 hold the seven INOUT tables, in the same order as in the argument
            // array: slot 4 is E_T_Grid and slot 10 is I_T_Statistic_Info. A reference cast lets a
            // null slot through, so a caller may get a null table back. Adding, removing or
            // reordering a parameter shifts every index from that point on.
            E_T_Grid = ((RRX_XLS_GRIDTable)(results[4]));
            E_T_Message = ((BICS_PROV_T_MESSAGE)(results[5]));
            E_T_Ranges = ((RRX_RANGESTable)(results[6]));
            E_T_Symbols = ((RSR_XLS_SYMBOLSTable)(results[7]));
            E_T_Text = ((RRX_TEXTTable)(results[8]));
            E_T_Txt_Elements = ((RRX_TXT_SYMBOLSTable)(results[9]));
            I_T_Statistic_Info = ((RSSTA_S_EVENTINPUTTable)(results[10]));
        }
        
        /// <summary>
        /// Calls RSR_NET_INTERFACE with a required input string and an optional one-character flag
        /// (CHAR of length 1, or 2 bytes in the wide layout). It returns an output string and an
        /// int return code and updates three optional INOUT tables.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSR_NET_INTERFACE")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSR_NET_INTERFACE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSR_NET_INTERFACE", ResponseElementName="RSR_NET_INTERFACE.Response")]
        public virtual void Rsr_Net_Interface([System.Xml.Serialization.XmlElementAttribute("I_--5fINPUT", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_INPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Input, [System.Xml.Serialization.XmlElementAttribute("I_--5fSTATISTIC_--5fSTEP_--5fCLOSE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_STATISTIC_STEP_CLOSE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2)] string I_Statistic_Step_Close, [System.Xml.Serialization.XmlElementAttribute("E_--5fOUTPUT", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_OUTPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_Output, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=4, Length2=4)] out int E_Subrc, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fMESSAGE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Message, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fMIME", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSRWBSTORETable E_T_Mime, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fSTATISTIC_--5fINFO", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_Statistic_Info) {
            object[] results = null;
            // Five values are passed: the two IN strings, then the three tables in declaration
            // order. E_Output and E_Subrc are OUT only and are not sent.
            results = this.SAPInvoke("Rsr_Net_Interface", new object[] {
                        I_Input,
                        I_Statistic_Step_Close,
                        E_T_Message,
                        E_T_Mime,
                        I_T_Statistic_Info});
            // Slot 0 is the output string and slot 1 the int return code. The string cast accepts
            // null, but a null in slot 1 throws on unboxing.
            E_Output = ((string)(results[0]));
            E_Subrc = ((int)(results[1]));
            // Slots 2 to 4 map back to the three ref tables in argument order. A changed parameter
            // list must keep these positions in step with the array above.
            E_T_Message = ((BICS_PROV_T_MESSAGE)(results[2]));
            E_T_Mime = ((RSRWBSTORETable)(results[3]));
            I_T_Statistic_Info = ((RSSTA_S_EVENTINPUTTable)(results[4]));
        }
        
        public const string Cx_Static_Check = "CX_STATIC_CHECK";

        public const string X_Message = "X_MESSAGE";
    }
    
    /// <summary>
    /// One message row. RfcStructure gives the row size in both layouts, 448 and 892 bytes, and
    /// both totals follow from the last field. TEXT starts at 228 with length 220 (228 + 220 =
    /// 448), or at 452 with length 440 in the wide layout (452 + 440 = 892). Changing any field's
    /// length means shifting every later offset and both totals.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="BICS_PROV_MESSAGE", Length=448, Length2=892)]
    [System.SerializableAttribute()]
    public class BICS_PROV_MESSAGE : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Backing fields for the properties below. Strings start as null and the int as 0 until
        /// they are set or filled from a call.
        /// </summary>
        private int _Context_Id;
        
        private string _Msgty;
        
        private string _Msgid;
        
        private string _Msgno;
        
        private string _Msgv1;
        
        private string _Msgv2;
        
        private string _Msgv3;
        
        private string _Msgv4;
        
        private string _Text;
        
        /// <summary>
        /// CONTEXT_ID is a four-byte INT at offset 0 in both layouts. Ints do not widen, so the two
        /// layouts only start to differ after the first CHAR field.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CONTEXT_--5fID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CONTEXT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        public int Context_Id {
            get {
                return this._Context_Id;
            }
            set {
                this._Context_Id = value;
            }
        }
        
        /// <summary>
        /// MSGTY is one character: 1 byte at offset 4, or 2 bytes at offset 4 in the wide layout.
        /// That is why MSGID starts at 5 in one layout and 6 in the other.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MSGTY")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGTY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        public string Msgty {
            get {
                return this._Msgty;
            }
            set {
                this._Msgty = value;
            }
        }
        
        /// <summary>
        /// MSGID takes 20 characters, so the next field starts at 5 + 20 = 25, or at 6 + 40 = 46 in
        /// the wide layout.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MSGID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        public string Msgid {
            get {
                return this._Msgid;
            }
            set {
                this._Msgid = value;
            }
        }
        
        /// <summary>
        /// MSGNO is a three-digit NUM field kept as a string, so its digits are held as text rather
        /// than parsed into an int. It ends at 28 (or 52), where MSGV1 begins.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MSGNO")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGNO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        public string Msgno {
            get {
                return this._Msgno;
            }
            set {
                this._Msgno = value;
            }
        }
        
        /// <summary>
        /// The four MSGV fields are 50 characters each and sit back to back. Their offsets are 28,
        /// 78, 128 and 178 in the narrow layout and 52, 152, 252 and 352 in the wide one, each step
        /// being 50 or 100 bytes.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MSGV1")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        public string Msgv1 {
            get {
                return this._Msgv1;
            }
            set {
                this._Msgv1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MSGV2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        public string Msgv2 {
            get {
                return this._Msgv2;
            }
            set {
                this._Msgv2 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MSGV3")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV3", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        public string Msgv3 {
            get {
                return this._Msgv3;
            }
            set {
                this._Msgv3 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MSGV4")]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        public string Msgv4 {
            get {
                return this._Msgv4;
            }
            set {
                this._Msgv4 = value;
            }
        }
        
        /// <summary>
        /// TEXT is the last and longest field, at 220 characters, and its end fixes the structure
        /// length given on the class.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TEXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=228, Offset2=452)]
        public string Text {
            get {
                return this._Text;
            }
            set {
                this._Text = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of BICS_PROV_MESSAGE rows, used by both calls for E_T_Message. Each member below
    /// forwards to the base List, so ordering, duplicates and index range checks are whatever that
    /// list applies.
    /// </summary>
    [System.SerializableAttribute()]
    public class BICS_PROV_T_MESSAGE : SAP.Connector.SAPTable {
        
        /// <summary>
        /// GetElementType and CreateNewRow tell SAPTable which row class this table holds. Both
        /// must name the same class the indexer casts to, or rows built through the base would fail
        /// that cast.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(BICS_PROV_MESSAGE);
        }
        
        public override object CreateNewRow() {
            return new BICS_PROV_MESSAGE();
        }
        
        /// <summary>
        /// The getter casts whatever List holds at that index. An object of another type placed in
        /// List directly makes it throw InvalidCastException, and an index outside the list's range
        /// is rejected by List itself.
        /// </summary>
        public BICS_PROV_MESSAGE this[int index] {
            get {
                return ((BICS_PROV_MESSAGE)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        /// Appends the row and returns its position as given by IList.Add; for example, the first
        /// row added to an empty table returns 0.
        /// </summary>
        public int Add(BICS_PROV_MESSAGE value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, BICS_PROV_MESSAGE value) {
            this.List.Insert(index, value);
        }
        
        /// <summary>
        /// IndexOf returns -1 when the row is absent, per the IList contract, and Contains answers
        /// the same question as a bool. Both use whatever equality List applies to the rows.
        /// </summary>
        public int IndexOf(BICS_PROV_MESSAGE value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(BICS_PROV_MESSAGE value) {
            return this.List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first occurrence of the row, as IList.Remove does; later rows move down one
        /// index.
        /// </summary>
        public void Remove(BICS_PROV_MESSAGE value) {
            this.List.Remove(value);
        }
        
        /// <summary>
        /// Copies the rows into array starting at index. Per ICollection.CopyTo the array needs
        /// room for every row from that position; for example, 3 rows copied at index 2 need an
        /// array length of at least 5.
        /// </summary>
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Row with four int coordinates and two character fields, 84 bytes long, or 152 in the wide
    /// layout. VBFORMAT starts at 20 with length 64 (20 + 64 = 84), or at 24 with length 128 (24 +
    /// 128 = 152).
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRX_RANGES", Length=84, Length2=152)]
    [System.SerializableAttribute()]
    public class RRX_RANGES : SAP.Connector.SAPStructure {
        
        private int _X1;
        
        private int _Y1;
        
        private int _X2;
        
        private int _Y2;
        
        private string _Content;
        
        private string _Vbformat;
        
        /// <summary>
        /// X1, Y1, X2 and Y2 are four-byte ints at offsets 0, 4, 8 and 12. These are identical in
        /// both layouts because no character field comes before them.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("X1")]
        [SAP.Connector.RfcFieldAttribute(AbapName="X1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        public int X1 {
            get {
                return this._X1;
            }
            set {
                this._X1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Y1")]
        [SAP.Connector.RfcFieldAttribute(AbapName="Y1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=4, Offset2=4)]
        public int Y1 {
            get {
                return this._Y1;
            }
            set {
                this._Y1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("X2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="X2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=8, Offset2=8)]
        public int X2 {
            get {
                return this._X2;
            }
            set {
                this._X2 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Y2")]
        [SAP.Connector.RfcFieldAttribute(AbapName="Y2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=12, Offset2=12)]
        public int Y2 {
            get {
                return this._Y2;
            }
            set {
                this._Y2 = value;
            }
        }
        
        /// <summary>
        /// CONTENT is four characters: 4 bytes at 16, or 8 bytes at 16 in the wide layout. The
        /// layouts therefore first diverge at VBFORMAT, which starts at 20 in one and 24 in the
        /// other.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CONTENT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="CONTENT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=16, Offset2=16)]
        public string Content {
            get {
                return this._Content;
            }
            set {
                this._Content = value;
            }
        }
        
        /// <summary>
        /// VBFORMAT is the last field, 64 characters long, and its end gives the class's total
        /// length.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VBFORMAT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="VBFORMAT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=64, Length2=128, Offset=20, Offset2=24)]
        public string Vbformat {
            get {
                return this._Vbformat;
            }
            set {
                this._Vbformat = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RRX_RANGES rows, passed as E_T_Ranges. It has the same members and behaviour
    /// as the message table, with this row type.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_RANGESTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RRX_RANGES);
        }
        
        public override object CreateNewRow() {
            return new RRX_RANGES();
        }
        
        public RRX_RANGES this[int index] {
            get {
                return ((RRX_RANGES)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RRX_RANGES value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RRX_RANGES value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RRX_RANGES value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RRX_RANGES value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RRX_RANGES value) {
            this.List.Remove(value);
        }
        
        public void CopyTo(RRX_RANGES[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Text row of 71 bytes, or 142 in the wide layout, where each of its three fields doubles.
    /// TXTID is 7 digits at 0, FS is 4 digits at 7 (14 wide) and TXT is 60 characters at 11 (22
    /// wide), giving 11 + 60 = 71 and 22 + 120 = 142.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRX_TEXT", Length=71, Length2=142)]
    [System.SerializableAttribute()]
    public class RRX_TEXT : SAP.Connector.SAPStructure {
        
        private string _Txtid;
        
        private string _Fs;
        
        private string _Txt;
        
        /// <summary>
        /// TXTID and FS are NUM fields exposed as strings, so a seven-digit id stays text and is
        /// not parsed. Their wide-layout size doubles just like a CHAR field's.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TXTID")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TXTID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=7, Length2=14, Offset=0, Offset2=0)]
        public string Txtid {
            get {
                return this._Txtid;
            }
            set {
                this._Txtid = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("FS")]
        [SAP.Connector.RfcFieldAttribute(AbapName="FS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=7, Offset2=14)]
        public string Fs {
            get {
                return this._Fs;
            }
            set {
                this._Fs = value;
            }
        }
        
        /// <summary>
        /// TXT is 60 characters long and ends the row.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TXT")]
        [SAP.Connector.RfcFieldAttribute(AbapName="TXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=11, Offset2=22)]
        public string Txt {
            get {
                return this._Txt;
            }
            set {
                this._Txt = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RRX_TEXT rows, passed as E_T_Text and built the same way as the other table
    /// classes.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_TEXTTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RRX_TEXT);
        }
        
        public override object CreateNewRow() {
            return new RRX_TEXT();
        }
        
        public RRX_TEXT this[int index] {
            get {
                return ((RRX_TEXT)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RRX_TEXT value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RRX_TEXT value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RRX_TEXT value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RRX_TEXT value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RRX_TEXT value) {
            this.List.Remove(value);
        }
        
        public void CopyTo(RRX_TEXT[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Row of nine character or NUM fields, 245 bytes long, or 490 in the wide layout. The row has
    /// no int field, so each wide offset is exactly twice the narrow one; for example, SYM_VALUE
    /// sits at 107 and at 214. SYM_OUTPUTLEN ends at 239 + 6 = 245, or at 478 + 12 = 490.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRX_TXT_SYMBOLS", Length=245, Length2=490)]
    [System.SerializableAttribute()]
    public class RRX_TXT_SYMBOLS : SAP.Connector.SAPStructure {
        
        private string _Sym_Type;
        
        private string _Sym_Timedep;
        
        private string _Sym_Name;
        
        private string _Sym_Fs;
        
        private string _Sym_Begin_Group;
        
        private string _Sym_Caption;
        
        private string _Sym_Value_Type;
        
        private string _Sym_Value;
        
        private string _Sym_Outputlen;
        
        /// <summary>
        /// SYM_TYPE and SYM_TIMEDEP are single characters at 0 and 1, so SYM_NAME starts at 2.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fTYPE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        public string Sym_Type {
            get {
                return this._Sym_Type;
            }
            set {
                this._Sym_Type = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fTIMEDEP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_TIMEDEP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1, Offset2=2)]
        public string Sym_Timedep {
            get {
                return this._Sym_Timedep;
            }
            set {
                this._Sym_Timedep = value;
            }
        }
        
        /// <summary>
        /// SYM_NAME holds 40 characters and ends at 42, where the two-digit SYM_FS begins.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fNAME")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=2, Offset2=4)]
        public string Sym_Name {
            get {
                return this._Sym_Name;
            }
            set {
                this._Sym_Name = value;
            }
        }
        
        /// <summary>
        /// SYM_FS is a two-digit NUM field kept as a string; it ends at 44.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fFS")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_FS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=42, Offset2=84)]
        public string Sym_Fs {
            get {
                return this._Sym_Fs;
            }
            set {
                this._Sym_Fs = value;
            }
        }
        
        /// <summary>
        /// SYM_BEGIN_GROUP is one character at 44, followed by the 60-character SYM_CAPTION, which
        /// runs from 45 to 105.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fBEGIN_--5fGROUP")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_BEGIN_GROUP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=44, Offset2=88)]
        public string Sym_Begin_Group {
            get {
                return this._Sym_Begin_Group;
            }
            set {
                this._Sym_Begin_Group = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fCAPTION")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_CAPTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=45, Offset2=90)]
        public string Sym_Caption {
            get {
                return this._Sym_Caption;
            }
            set {
                this._Sym_Caption = value;
            }
        }
        
        /// <summary>
        /// SYM_VALUE_TYPE is two characters at 105, so SYM_VALUE begins at 107.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fVALUE_--5fTYPE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_VALUE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=105, Offset2=210)]
        public string Sym_Value_Type {
            get {
                return this._Sym_Value_Type;
            }
            set {
                this._Sym_Value_Type = value;
            }
        }
        
        /// <summary>
        /// SYM_VALUE is the widest field in this row, 132 characters, running to 239.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fVALUE")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_VALUE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=132, Length2=264, Offset=107, Offset2=214)]
        public string Sym_Value {
            get {
                return this._Sym_Value;
            }
            set {
                this._Sym_Value = value;
            }
        }
        
        /// <summary>
        /// SYM_OUTPUTLEN is a six-digit NUM field held as a string, so any numeric use must parse
        /// it first.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SYM_--5fOUTPUTLEN")]
        [SAP.Connector.RfcFieldAttribute(AbapName="SYM_OUTPUTLEN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=239, Offset2=478)]
        public string Sym_Outputlen {
            get {
                return this._Sym_Outputlen;
            }
            set {
                this._Sym_Outputlen = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RRX_TXT_SYMBOLS rows, passed as E_T_Txt_Elements to the result-set call; its
    /// members mirror the other table classes.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRX_TXT_SYMBOLSTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RRX_TXT_SYMBOLS);
        }
        
        public override object CreateNewRow() {
            return new RRX_TXT_SYMBOLS();
        }
        
        public RRX_TXT_SYMBOLS this[int index] {
            get {
                return ((RRX_TXT_SYMBOLS)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RRX_TXT_SYMBOLS value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RRX_TXT_SYMBOLS value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RRX_TXT_SYMBOLS value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RRX_TXT_SYMBOLS value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RRX_TXT_SYMBOLS value) {
            this.List.Remove(value);
        }
        
        public void CopyTo(RRX_TXT_SYMBOLS[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
