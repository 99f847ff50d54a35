#pragma warning disable 1591

namespace dramevel.bi.et.Communication.RSBOLAP_BICS {
    using System.Xml.Serialization;
    using System;
    using SAP.Connector;
    
    
    /// <summary>
    /// One row of OLAP statistics; Length is the byte size of the single-byte layout (204) and
    /// Length2 of the double-byte layout (372), and every field offset below must stay consistent
    /// with both.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSSTA_S_STATOLAP", Length=204, Length2=372)]
    public class RSSTA_S_STATOLAP : SAP.Connector.SAPStructure {
        
        private string _SESSIONUID;
        
        private string _STEPUID;
        
        private string _STEPTP;
        
        private string _STEPCNT;
        
        private string _UNAME;
        
        private decimal _STARTTIME;
        
        private string _HANDLEID;
        
        private string _HANDLETP;
        
        private string _INFOPROV;
        
        private string _OBJNAME;
        
        private string _STATLEVEL;
        
        private string _EVENTID;
        
        private string _TXTSH;
        
        private decimal _EVTIME;
        
        private decimal _EVCOUNT;
        
        private int _EVENTIDCNT;
        
        /// <summary>
        /// Offset 0 in both layouts; CHAR fields take twice their length in the double-byte layout,
        /// so this 25-character field occupies 50 bytes there and the next field starts at 50.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="SESSIONUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string SESSIONUID {
            get {
                return this._SESSIONUID;
            }
            set {
                this._SESSIONUID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="STEPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=25, Offset2=50)]
        public string STEPUID {
            get {
                return this._STEPUID;
            }
            set {
                this._STEPUID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="STEPTP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=50, Offset2=100)]
        public string STEPTP {
            get {
                return this._STEPTP;
            }
            set {
                this._STEPTP = value;
            }
        }
        
        /// <summary>
        /// A NUM field is carried as a string of digits, 4 characters here, not as an integer.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="STEPCNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=54, Offset2=108)]
        public string STEPCNT {
            get {
                return this._STEPCNT;
            }
            set {
                this._STEPCNT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="UNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=58, Offset2=116)]
        public string UNAME {
            get {
                return this._UNAME;
            }
            set {
                this._UNAME = value;
            }
        }
        
        /// <summary>
        /// A packed BCD value of 11 bytes with 7 decimals; BCD fields keep the same byte length in
        /// both layouts, which is why Length2 equals Length.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="STARTTIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=7, Offset=70, Offset2=140)]
        public decimal STARTTIME {
            get {
                return this._STARTTIME;
            }
            set {
                this._STARTTIME = value;
            }
        }
        
        /// <summary>
        /// The field starts at 70 + 11 = 81 in the single-byte layout but at 152 in the double-byte
        /// one, one byte past 140 + 11 = 151, so the two layouts do not share alignment.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="HANDLEID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=81, Offset2=152)]
        public string HANDLEID {
            get {
                return this._HANDLEID;
            }
            set {
                this._HANDLEID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="HANDLETP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=85, Offset2=160)]
        public string HANDLETP {
            get {
                return this._HANDLETP;
            }
            set {
                this._HANDLETP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="INFOPROV", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=89, Offset2=168)]
        public string INFOPROV {
            get {
                return this._INFOPROV;
            }
            set {
                this._INFOPROV = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="OBJNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=119, Offset2=228)]
        public string OBJNAME {
            get {
                return this._OBJNAME;
            }
            set {
                this._OBJNAME = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="STATLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=149, Offset2=288)]
        public string STATLEVEL {
            get {
                return this._STATLEVEL;
            }
            set {
                this._STATLEVEL = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVENTID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=9, Length2=18, Offset=150, Offset2=290)]
        public string EVENTID {
            get {
                return this._EVENTID;
            }
            set {
                this._EVENTID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="TXTSH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=159, Offset2=308)]
        public string TXTSH {
            get {
                return this._TXTSH;
            }
            set {
                this._TXTSH = value;
            }
        }
        
        /// <summary>
        /// Same BCD size as STARTTIME but with 6 decimals instead of 7, so the two time values do
        /// not have the same precision.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVTIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=179, Offset2=348)]
        public decimal EVTIME {
            get {
                return this._EVTIME;
            }
            set {
                this._EVTIME = value;
            }
        }
        
        /// <summary>
        /// An 8-byte BCD with no decimals, so only whole counts survive the transfer.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVCOUNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=190, Offset2=359)]
        public decimal EVCOUNT {
            get {
                return this._EVCOUNT;
            }
            set {
                this._EVCOUNT = value;
            }
        }
        
        /// <summary>
        /// A 4-byte integer ending at 204 in the single-byte layout and at 372 in the double-byte
        /// layout, matching the structure lengths above.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVENTIDCNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=200, Offset2=368)]
        public int EVENTIDCNT {
            get {
                return this._EVENTIDCNT;
            }
            set {
                this._EVENTIDCNT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of statistics rows; the connector uses GetElementType and CreateNewRow to build
    /// rows when it fills the table.
    /// </summary>
    [System.Serializable()]
    public class RSSTA_S_STATOLAPTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSSTA_S_STATOLAP);
        }
        
        public override object CreateNewRow() {
            return new RSSTA_S_STATOLAP();
        }
        
        /// <summary>
        /// The getter casts, so a row of another type placed in the list through the untyped base
        /// would throw InvalidCastException here.
        /// </summary>
        public RSSTA_S_STATOLAP this[int index] {
            get {
                return ((RSSTA_S_STATOLAP)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>Adds a <see cref="RSSTA_S_STATOLAP"/> to the end of the <see cref="RSSTA_S_STATOLAPTable"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_STATOLAP"/> to be added to the end of the <see cref="RSSTA_S_STATOLAPTable"/>.</param>
        /// <returns>The index at which the <see cref="RSSTA_S_STATOLAP"/> has been added.</returns>
        public int Add(RSSTA_S_STATOLAP value) {
            return base.List.Add(value);
        }
        
        /// <summary>Inserts a <see cref="RSSTA_S_STATOLAP"/> into the <see cref="RSSTA_S_STATOLAPTable"/> at the specified index.</summary>
        /// <param name="index">The zero-based index where <paramref name="value"/> should be inserted.</param>
        /// <param name="value">The <see cref="RSSTA_S_STATOLAP"/> to be inserted into the <see cref="RSSTA_S_STATOLAPTable"/>.</param>
        public void Insert(int index, RSSTA_S_STATOLAP value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>Returns the index in the <see cref="RSSTA_S_STATOLAPTable"/> of the first occurrence of a <see cref="RSSTA_S_STATOLAP"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_STATOLAP"/> to locate in the <see cref="RSSTA_S_STATOLAPTable"/>.</param>
        /// <returns>The zero-based index of the first occurrence of <paramref name="value"/> in the <see cref="RSSTA_S_STATOLAPTable"/> if found; otherwise, -1.</returns>
        public int IndexOf(RSSTA_S_STATOLAP value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>Determines whether the <see cref="RSSTA_S_STATOLAPTable"/> contains a <see cref="RSSTA_S_STATOLAP"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_STATOLAP"/> to locate in the <see cref="RSSTA_S_STATOLAPTable"/>.</param>
        /// <returns>True if the <see cref="RSSTA_S_STATOLAP"/> is contained in the collection; otherwise, false.</returns>
        public bool Contains(RSSTA_S_STATOLAP value) {
            return base.List.Contains(value);
        }
        
        /// <summary>Removes the first occurrence of a specified <see cref="RSSTA_S_STATOLAP"/> from the <see cref="RSSTA_S_STATOLAPTable"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_STATOLAP"/> to remove from the <see cref="RSSTA_S_STATOLAPTable"/>.</param>
        public void Remove(RSSTA_S_STATOLAP value) {
            base.List.Remove(value);
        }
        
        /// <summary>
        /// Copies through the non-generic ICollection, so the array must have room from index
        /// onward.
        /// </summary>
        public void CopyTo(RSSTA_S_STATOLAP[] array, int index) {
            ((System.Collections.ICollection)(this)).CopyTo(array, index);
        }
    }
}

namespace dramevel.bi.et.Communication.RSBOLAP_BICS_CONSUMER {
    using System.Xml.Serialization;
    using System;
    using SAP.Connector;
    
    
    /// <summary>
    /// The binding attributes let the same method be described as a SOAP operation in the RFC
    /// functions namespace.
    /// </summary>
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    [System.Serializable()]
    public class BExGeneratedRSBOLAP_BICS_CONSUMER : SAP.Connector.SAPClient {
        
        public BExGeneratedRSBOLAP_BICS_CONSUMER() : 
                base() {
        }
        
        /// <summary>
        /// The connection string is handed to the connector base unchanged.
        /// </summary>
        public BExGeneratedRSBOLAP_BICS_CONSUMER(string connectionString) : 
                base(connectionString) {
        }
        
        public BExGeneratedRSBOLAP_BICS_CONSUMER(System.ComponentModel.IContainer container) : 
                base(container) {
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BICS_CONS_GET_VIEW_DEFINITION", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="BICS_CONS_GET_VIEW_DEFINITION", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="BICS_CONS_GET_VIEW_DEFINITION.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="BICS_CONS_GET_VIEW_DEFINITION")]
        public virtual void BICS_CONS_GET_VIEW_DEFINITION([System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [SAP.Connector.RfcParameterAttribute(AbapName="E_DEFINITION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out byte[] E_DEFINITION, [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_MESSAGETable E_T_MESSAGE, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [SAP.Connector.RfcParameterAttribute(AbapName="I_T_SERVICE_DESC_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSBOLAP_S_NAME_VALUETable I_T_SERVICE_DESC_PROPERTIES, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_STATISTIC_INFO) {
            // The argument array holds only the three table parameters, in this order; the two
            // OUT-only scalars are not sent, so reordering or adding entries here shifts what the
            // function receives.
            object[] results = this.SAPInvoke("BICS_CONS_GET_VIEW_DEFINITION", new object[] {
                        E_T_MESSAGE,
                        I_T_SERVICE_DESC_PROPERTIES,
                        I_T_STATISTIC_INFO});
            // The results array lists every parameter in declaration order, OUT scalars first and
            // then the tables, so index 0 is E_DEFINITION and index 4 is I_T_STATISTIC_INFO;
            // changing the signature order changes these indexes.
            E_DEFINITION = ((byte[])(results[0]));
            E_MAX_MESSAGE_TYPE = ((string)(results[1]));
            // The three tables are INOUT, so the caller's references are replaced with whatever
            // the call returns rather than filled in place.
            E_T_MESSAGE = ((BICS_PROV_MESSAGETable)(results[2]));
            I_T_SERVICE_DESC_PROPERTIES = ((RSBOLAP_S_NAME_VALUETable)(results[3]));
            I_T_STATISTIC_INFO = ((RSSTA_S_EVENTINPUTTable)(results[4]));
        }
    }
    
    /// <summary>
    /// One message returned by the function; total length 556 single-byte and 1108 double-byte.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="BICS_PROV_MESSAGE", Length=556, Length2=1108)]
    public class BICS_PROV_MESSAGE : SAP.Connector.SAPStructure {
        
        private int _CONTEXT_ID;
        
        private string _MSGTY;
        
        private string _MSGID;
        
        private string _MSGNO;
        
        private string _MSGV1;
        
        private string _MSGV2;
        
        private string _MSGV3;
        
        private string _MSGV4;
        
        private string _TEXT;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="CONTEXT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        public int CONTEXT_ID {
            get {
                return this._CONTEXT_ID;
            }
            set {
                this._CONTEXT_ID = value;
            }
        }
        
        /// <summary>
        /// A single character stored at offset 4 in both layouts, because the preceding INT is 4
        /// bytes either way.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGTY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        public string MSGTY {
            get {
                return this._MSGTY;
            }
            set {
                this._MSGTY = value;
            }
        }
        
        /// <summary>
        /// Starts at 5 single-byte but 6 double-byte, so the double-byte layout aligns this CHAR
        /// field to an even offset.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        public string MSGID {
            get {
                return this._MSGID;
            }
            set {
                this._MSGID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGNO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        public string MSGNO {
            get {
                return this._MSGNO;
            }
            set {
                this._MSGNO = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        public string MSGV1 {
            get {
                return this._MSGV1;
            }
            set {
                this._MSGV1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        public string MSGV2 {
            get {
                return this._MSGV2;
            }
            set {
                this._MSGV2 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV3", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        public string MSGV3 {
            get {
                return this._MSGV3;
            }
            set {
                this._MSGV3 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="MSGV4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        public string MSGV4 {
            get {
                return this._MSGV4;
            }
            set {
                this._MSGV4 = value;
            }
        }
        
        /// <summary>
        /// The widest field at 328 characters; it ends at 228 + 328 = 556 and 452 + 656 = 1108,
        /// which are the structure lengths.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=328, Length2=656, Offset=228, Offset2=452)]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of messages; it is the E_T_MESSAGE parameter and is replaced by the returned
    /// table after the call.
    /// </summary>
    [System.Serializable()]
    public class BICS_PROV_MESSAGETable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(BICS_PROV_MESSAGE);
        }
        
        public override object CreateNewRow() {
            return new BICS_PROV_MESSAGE();
        }
        
        public BICS_PROV_MESSAGE this[int index] {
            get {
                return ((BICS_PROV_MESSAGE)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>Adds a <see cref="BICS_PROV_MESSAGE"/> to the end of the <see cref="BICS_PROV_MESSAGETable"/>.</summary>
        /// <param name="value">The <see cref="BICS_PROV_MESSAGE"/> to be added to the end of the <see cref="BICS_PROV_MESSAGETable"/>.</param>
        /// <returns>The index at which the <see cref="BICS_PROV_MESSAGE"/> has been added.</returns>
        public int Add(BICS_PROV_MESSAGE value) {
            return base.List.Add(value);
        }
        
        /// <summary>Inserts a <see cref="BICS_PROV_MESSAGE"/> into the <see cref="BICS_PROV_MESSAGETable"/> at the specified index.</summary>
        /// <param name="index">The zero-based index where <paramref name="value"/> should be inserted.</param>
        /// <param name="value">The <see cref="BICS_PROV_MESSAGE"/> to be inserted into the <see cref="BICS_PROV_MESSAGETable"/>.</param>
        public void Insert(int index, BICS_PROV_MESSAGE value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>Returns the index in the <see cref="BICS_PROV_MESSAGETable"/> of the first occurrence of a <see cref="BICS_PROV_MESSAGE"/>.</summary>
        /// <param name="value">The <see cref="BICS_PROV_MESSAGE"/> to locate in the <see cref="BICS_PROV_MESSAGETable"/>.</param>
        /// <returns>The zero-based index of the first occurrence of <paramref name="value"/> in the <see cref="BICS_PROV_MESSAGETable"/> if found; otherwise, -1.</returns>
        public int IndexOf(BICS_PROV_MESSAGE value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>Determines whether the <see cref="BICS_PROV_MESSAGETable"/> contains a <see cref="BICS_PROV_MESSAGE"/>.</summary>
        /// <param name="value">The <see cref="BICS_PROV_MESSAGE"/> to locate in the <see cref="BICS_PROV_MESSAGETable"/>.</param>
        /// <returns>True if the <see cref="BICS_PROV_MESSAGE"/> is contained in the collection; otherwise, false.</returns>
        public bool Contains(BICS_PROV_MESSAGE value) {
            return base.List.Contains(value);
        }
        
        /// <summary>Removes the first occurrence of a specified <see cref="BICS_PROV_MESSAGE"/> from the <see cref="BICS_PROV_MESSAGETable"/>.</summary>
        /// <param name="value">The <see cref="BICS_PROV_MESSAGE"/> to remove from the <see cref="BICS_PROV_MESSAGETable"/>.</param>
        public void Remove(BICS_PROV_MESSAGE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index) {
            ((System.Collections.ICollection)(this)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// A name and value pair used for the service properties; 32 + 255 = 287 characters, doubled to
    /// 574 in the double-byte layout.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSBOLAP_S_NAME_VALUE", Length=287, Length2=574)]
    public class RSBOLAP_S_NAME_VALUE : SAP.Connector.SAPStructure {
        
        private string _NAME;
        
        private string _VALUE;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=0, Offset2=0)]
        public string NAME {
            get {
                return this._NAME;
            }
            set {
                this._NAME = value;
            }
        }
        
        /// <summary>
        /// Values longer than 255 characters do not fit this fixed-width field.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=32, Offset2=64)]
        public string VALUE {
            get {
                return this._VALUE;
            }
            set {
                this._VALUE = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of name and value pairs passed as I_T_SERVICE_DESC_PROPERTIES.
    /// </summary>
    [System.Serializable()]
    public class RSBOLAP_S_NAME_VALUETable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSBOLAP_S_NAME_VALUE);
        }
        
        public override object CreateNewRow() {
            return new RSBOLAP_S_NAME_VALUE();
        }
        
        public RSBOLAP_S_NAME_VALUE this[int index] {
            get {
                return ((RSBOLAP_S_NAME_VALUE)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>Adds a <see cref="RSBOLAP_S_NAME_VALUE"/> to the end of the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</summary>
        /// <param name="value">The <see cref="RSBOLAP_S_NAME_VALUE"/> to be added to the end of the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</param>
        /// <returns>The index at which the <see cref="RSBOLAP_S_NAME_VALUE"/> has been added.</returns>
        public int Add(RSBOLAP_S_NAME_VALUE value) {
            return base.List.Add(value);
        }
        
        /// <summary>Inserts a <see cref="RSBOLAP_S_NAME_VALUE"/> into the <see cref="RSBOLAP_S_NAME_VALUETable"/> at the specified index.</summary>
        /// <param name="index">The zero-based index where <paramref name="value"/> should be inserted.</param>
        /// <param name="value">The <see cref="RSBOLAP_S_NAME_VALUE"/> to be inserted into the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</param>
        public void Insert(int index, RSBOLAP_S_NAME_VALUE value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>Returns the index in the <see cref="RSBOLAP_S_NAME_VALUETable"/> of the first occurrence of a <see cref="RSBOLAP_S_NAME_VALUE"/>.</summary>
        /// <param name="value">The <see cref="RSBOLAP_S_NAME_VALUE"/> to locate in the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</param>
        /// <returns>The zero-based index of the first occurrence of <paramref name="value"/> in the <see cref="RSBOLAP_S_NAME_VALUETable"/> if found; otherwise, -1.</returns>
        public int IndexOf(RSBOLAP_S_NAME_VALUE value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>Determines whether the <see cref="RSBOLAP_S_NAME_VALUETable"/> contains a <see cref="RSBOLAP_S_NAME_VALUE"/>.</summary>
        /// <param name="value">The <see cref="RSBOLAP_S_NAME_VALUE"/> to locate in the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</param>
        /// <returns>True if the <see cref="RSBOLAP_S_NAME_VALUE"/> is contained in the collection; otherwise, false.</returns>
        public bool Contains(RSBOLAP_S_NAME_VALUE value) {
            return base.List.Contains(value);
        }
        
        /// <summary>Removes the first occurrence of a specified <see cref="RSBOLAP_S_NAME_VALUE"/> from the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</summary>
        /// <param name="value">The <see cref="RSBOLAP_S_NAME_VALUE"/> to remove from the <see cref="RSBOLAP_S_NAME_VALUETable"/>.</param>
        public void Remove(RSBOLAP_S_NAME_VALUE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSBOLAP_S_NAME_VALUE[] array, int index) {
            ((System.Collections.ICollection)(this)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// One timing record sent as I_T_STATISTIC_INFO; it carries a subset of the fields of
    /// RSSTA_S_STATOLAP with the same types and sizes.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSSTA_S_EVENTINPUT", Length=66, Length2=114)]
    public class RSSTA_S_EVENTINPUT : SAP.Connector.SAPStructure {
        
        private string _EVENTID;
        
        private string _HANDLEID;
        
        private string _HANDLETP;
        
        private string _OBJNAME;
        
        private decimal _EVTIME;
        
        private decimal _EVCOUNT;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVENTID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=9, Length2=18, Offset=0, Offset2=0)]
        public string EVENTID {
            get {
                return this._EVENTID;
            }
            set {
                this._EVENTID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="HANDLEID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=9, Offset2=18)]
        public string HANDLEID {
            get {
                return this._HANDLEID;
            }
            set {
                this._HANDLEID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="HANDLETP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=13, Offset2=26)]
        public string HANDLETP {
            get {
                return this._HANDLETP;
            }
            set {
                this._HANDLETP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="OBJNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=17, Offset2=34)]
        public string OBJNAME {
            get {
                return this._OBJNAME;
            }
            set {
                this._OBJNAME = value;
            }
        }
        
        /// <summary>
        /// Offset 47 single-byte is 17 + 30, but Offset2 94 equals 34 + 60, so here the two layouts
        /// line up without a gap.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVTIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=47, Offset2=94)]
        public decimal EVTIME {
            get {
                return this._EVTIME;
            }
            set {
                this._EVTIME = value;
            }
        }
        
        /// <summary>
        /// Offset2 105 is 94 + 11 and the field ends at 113, one short of Length2 114, so the
        /// double-byte structure has one trailing byte.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [SAP.Connector.RfcFieldAttribute(AbapName="EVCOUNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=58, Offset2=105)]
        public decimal EVCOUNT {
            get {
                return this._EVCOUNT;
            }
            set {
                this._EVCOUNT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of timing records; after the call the caller's reference points at the table the
    /// function returns.
    /// </summary>
    [System.Serializable()]
    public class RSSTA_S_EVENTINPUTTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSSTA_S_EVENTINPUT);
        }
        
        public override object CreateNewRow() {
            return new RSSTA_S_EVENTINPUT();
        }
        
        public RSSTA_S_EVENTINPUT this[int index] {
            get {
                return ((RSSTA_S_EVENTINPUT)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>Adds a <see cref="RSSTA_S_EVENTINPUT"/> to the end of the <see cref="RSSTA_S_EVENTINPUTTable"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_EVENTINPUT"/> to be added to the end of the <see cref="RSSTA_S_EVENTINPUTTable"/>.</param>
        /// <returns>The index at which the <see cref="RSSTA_S_EVENTINPUT"/> has been added.</returns>
        public int Add(RSSTA_S_EVENTINPUT value) {
            return base.List.Add(value);
        }
        
        /// <summary>Inserts a <see cref="RSSTA_S_EVENTINPUT"/> into the <see cref="RSSTA_S_EVENTINPUTTable"/> at the specified index.</summary>
        /// <param name="index">The zero-based index where <paramref name="value"/> should be inserted.</param>
        /// <param name="value">The <see cref="RSSTA_S_EVENTINPUT"/> to be inserted into the <see cref="RSSTA_S_EVENTINPUTTable"/>.</param>
        public void Insert(int index, RSSTA_S_EVENTINPUT value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>Returns the index in the <see cref="RSSTA_S_EVENTINPUTTable"/> of the first occurrence of a <see cref="RSSTA_S_EVENTINPUT"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_EVENTINPUT"/> to locate in the <see cref="RSSTA_S_EVENTINPUTTable"/>.</param>
        /// <returns>The zero-based index of the first occurrence of <paramref name="value"/> in the <see cref="RSSTA_S_EVENTINPUTTable"/> if found; otherwise, -1.</returns>
        public int IndexOf(RSSTA_S_EVENTINPUT value) {
            return base.List.IndexOf(value);
        }
        
        /// <summary>Determines whether the <see cref="RSSTA_S_EVENTINPUTTable"/> contains a <see cref="RSSTA_S_EVENTINPUT"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_EVENTINPUT"/> to locate in the <see cref="RSSTA_S_EVENTINPUTTable"/>.</param>
        /// <returns>True if the <see cref="RSSTA_S_EVENTINPUT"/> is contained in the collection; otherwise, false.</returns>
        public bool Contains(RSSTA_S_EVENTINPUT value) {
            return base.List.Contains(value);
        }
        
        /// <summary>Removes the first occurrence of a specified <see cref="RSSTA_S_EVENTINPUT"/> from the <see cref="RSSTA_S_EVENTINPUTTable"/>.</summary>
        /// <param name="value">The <see cref="RSSTA_S_EVENTINPUT"/> to remove from the <see cref="RSSTA_S_EVENTINPUTTable"/>.</param>
        public void Remove(RSSTA_S_EVENTINPUT value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSSTA_S_EVENTINPUT[] array, int index) {
            ((System.Collections.ICollection)(this)).CopyTo(array, index);
        }
    }
}

#pragma warning restore 1591
