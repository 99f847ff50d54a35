/*
 * Calls one remote ABAP function module over RFC through the SAP .NET Connector and defines the
 * typed rows and tables that the call exchanges. The client class packs four table arguments into
 * an object array in a fixed order and hands them to SAPInvoke. It then writes each returned
 * element back into the matching ref parameter, so callers see the returned tables after the call.
 * Each structure class maps its properties to byte offsets in two record layouts: one where each
 * character takes one byte (Length, Offset) and one where it takes two (Length2, Offset2). Each
 * structure class also names its XML elements for SOAP serialization, and each table class wraps
 * an inherited list with casts to its own row type.
 */
using System;
using System.Xml.Serialization;
using System.Collections;
using System.ComponentModel;
using System.Web.Services;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RSBOLAP_BICS {
    /// <summary>
    /// Client proxy for a single remote function. The RfcMethod and SoapDocumentMethod attributes
    /// on its method tie the .NET call to the ABAP function name and to the XML element names used
    /// when the call is described as a SOAP document.
    /// </summary>
    [Serializable()]
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    public class BExGeneratedRSBOLAP_BICS : SAP.Connector.SAPClient {
        /// <summary>
        /// Leaves all setup to the base class; no connection string is passed here.
        /// </summary>
        public BExGeneratedRSBOLAP_BICS() {
        }
        
        /// <summary>
        /// Passes the connection string unchanged to the SAPClient base constructor; nothing in
        /// this class checks it.
        /// </summary>
        public BExGeneratedRSBOLAP_BICS(string connectionString) : 
                base(connectionString) {
        }
        
        /// <summary>
        /// Lets the client live in a component container; the container goes straight to the base
        /// constructor.
        /// </summary>
        public BExGeneratedRSBOLAP_BICS(System.ComponentModel.IContainer container) : 
                base(container) {
        }
        
        /// <summary>
        /// Every parameter is an optional internal table passed in and out, so all four are ref.
        /// The caller's table is sent, and the reference is then replaced by whatever comes back,
        /// and this includes I_T_STATISTIC_INFO.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSBOLAP_BICS_GET_OLAP_STATISTI")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSBOLAP_BICS_GET_OLAP_STATISTI", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSBOLAP_BICS_GET_OLAP_STATISTI", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSBOLAP_BICS_GET_OLAP_STATISTI.Response")]
        public virtual void RSBOLAP_BICS_GET_OLAP_STATISTI([System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayAttribute("E_T_DATA_MANAGER", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), SAP.Connector.RfcParameterAttribute(AbapName="E_T_DATA_MANAGER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSDDSTATDMTable E_T_DATA_MANAGER, [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_MESSAGETable E_T_MESSAGE, [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayAttribute("E_T_OLAP", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), SAP.Connector.RfcParameterAttribute(AbapName="E_T_OLAP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_STATOLAPTable E_T_OLAP, [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayAttribute("I_T_STATISTIC_INFO", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_STATISTIC_INFO) {
            // SAPInvoke takes the arguments by position, so the array order here must stay
            // E_T_DATA_MANAGER, E_T_MESSAGE, E_T_OLAP, I_T_STATISTIC_INFO to match indexes 0 to 3
            // read back below. Reordering only one side sends or assigns the wrong table.
            object[] _RetVal = null;
            _RetVal = this.SAPInvoke("RSBOLAP_BICS_GET_OLAP_STATISTI", new object[] {
                        E_T_DATA_MANAGER,
                        E_T_MESSAGE,
                        E_T_OLAP,
                        I_T_STATISTIC_INFO});
            // Each slot is cast to its table type. A slot holding another type throws
            // InvalidCastException, while a null slot sets the parameter to null; for example,
            // _RetVal[2] becomes the new E_T_OLAP.
            E_T_DATA_MANAGER = ((RSDDSTATDMTable)(_RetVal[0]));
            E_T_MESSAGE = ((BICS_PROV_MESSAGETable)(_RetVal[1]));
            E_T_OLAP = ((RSSTA_S_STATOLAPTable)(_RetVal[2]));
            I_T_STATISTIC_INFO = ((RSSTA_S_EVENTINPUTTable)(_RetVal[3]));
        }
    }
    
    /// <summary>
    /// One message row: 448 bytes in the one-byte layout and 892 in the two-byte layout. Only
    /// CONTEXT_ID is numeric, so the layouts differ by the character fields alone: 448 - 4 = 444
    /// characters, doubled to 888, plus 4 gives 892.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="BICS_PROV_MESSAGE", Length=448, Length2=892)]
    public class BICS_PROV_MESSAGE : SAP.Connector.SAPStructure {
        /// <summary>
        /// Plain backing fields. The properties below read and write them with no checks, so a
        /// string longer than its RFC field length is stored as given.
        /// </summary>
        private int _CONTEXT_ID;
        private string _MSGTY;
        private string _MSGID;
        private string _MSGNO;
        private string _MSGV1;
        private string _MSGV2;
        private string _MSGV3;
        private string _MSGV4;
        private string _TEXT;
        
        /// <summary>
        /// A 4-byte integer sits at offset 0 in both layouts, because its size does not depend on
        /// character width.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CONTEXT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CONTEXT_ID", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        public int CONTEXT_ID {
            get {
                return _CONTEXT_ID;
            }
            set {
                _CONTEXT_ID = value;
            }
        }
        
        /// <summary>
        /// Worked offsets: MSGTY is 1 character at 4, so MSGID starts at 5 in the one-byte layout.
        /// In the two-byte layout MSGTY takes 2 bytes from 4, so MSGID starts at 6, and its 40
        /// bytes put MSGNO at 46.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGTY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        [System.Xml.Serialization.XmlElementAttribute("MSGTY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGTY {
            get {
                return _MSGTY;
            }
            set {
                _MSGTY = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MSGID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        public string MSGID {
            get {
                return _MSGID;
            }
            set {
                _MSGID = value;
            }
        }
        
        /// <summary>
        /// A NUM field is held as a string, not a number, so its text passes as is. Its length
        /// doubles like the character fields, from 3 to 6.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MSGNO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGNO", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        public string MSGNO {
            get {
                return _MSGNO;
            }
            set {
                _MSGNO = value;
            }
        }
        
        /// <summary>
        /// The four message variables sit 50 characters apart. Their offsets are 28, 78, 128 and
        /// 178 in the one-byte layout, and 52, 152, 252 and 352 (100 bytes apart) in the two-byte
        /// layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGV1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        [System.Xml.Serialization.XmlElementAttribute("MSGV1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV1 {
            get {
                return _MSGV1;
            }
            set {
                _MSGV1 = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MSGV2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGV2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        public string MSGV2 {
            get {
                return _MSGV2;
            }
            set {
                _MSGV2 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGV3", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        [System.Xml.Serialization.XmlElementAttribute("MSGV3", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV3 {
            get {
                return _MSGV3;
            }
            set {
                _MSGV3 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MSGV4", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        [System.Xml.Serialization.XmlElementAttribute("MSGV4", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV4 {
            get {
                return _MSGV4;
            }
            set {
                _MSGV4 = value;
            }
        }
        
        /// <summary>
        /// TEXT closes the row: 228 + 220 = 448 and 452 + 440 = 892, the lengths declared on the
        /// structure.
        /// </summary>
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=228, Offset2=452)]
        [System.Xml.Serialization.XmlElementAttribute("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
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
    /// Typed table of message rows. It adds no storage of its own, and every member works on the
    /// inherited List.
    /// </summary>
    [Serializable()]
    public class BICS_PROV_MESSAGETable : SAP.Connector.SAPTable {
        /// <summary>
        /// Tells the base table which row class it holds.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(BICS_PROV_MESSAGE);
        }
        
        /// <summary>
        /// Returns a new, empty message row for the base table's use.
        /// </summary>
        public override object CreateNewRow() {
            return new BICS_PROV_MESSAGE();
        }
        
        /// <summary>
        /// The getter casts the stored item, so an item of another type placed in List through the
        /// base class throws InvalidCastException here. The setter stores without a cast.
        /// </summary>
        public BICS_PROV_MESSAGE this[int index] {
            get {
                return ((BICS_PROV_MESSAGE)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the position the list reports for the new row, the same number the indexer
        /// takes.
        /// </summary>
        public int Add(BICS_PROV_MESSAGE value) {
            return (List.Add(value));
        }
        
        public void Insert(int index, BICS_PROV_MESSAGE value) {
            List.Insert(index, value);
        }
        
        /// <summary>
        /// Finds a row by the list's own equality test; under the usual IList rule, a missing row
        /// gives -1.
        /// </summary>
        public int IndexOf(BICS_PROV_MESSAGE value) {
            return (List.IndexOf(value));
        }
        
        public bool Contains(BICS_PROV_MESSAGE value) {
            return (List.Contains(value));
        }
        
        public void Remove(BICS_PROV_MESSAGE value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies rows through the ICollection view into the target array, starting at index. The
        /// array must have room for every row from that point on.
        /// </summary>
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index) {
            ((System.Collections.ICollection)(List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Data-manager statistics row: 240 bytes in one layout and 400 in the other. The one-byte
    /// offsets run back to back up to TABLTP (158 + 1 = 159), but the first packed-decimal field
    /// starts at 160 and the integers start at 228 rather than 226. Offsets therefore can't be
    /// recomputed by simply adding lengths.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSDDSTATDM", Length=240, Length2=400)]
    public class RSDDSTATDM : SAP.Connector.SAPStructure {
        private string _STEPUID;
        private string _HANDLEID;
        private string _HANDLETP;
        private string _DMUID;
        private string _ACCESSCNT;
        private string _INFOPROV;
        private string _PARTPROV;
        private string _AGGREGATE;
        private string _TABLTP;
        /// <summary>
        /// The six decimal fields carry packed-decimal values, and the three int fields carry
        /// 4-byte integers.
        /// </summary>
        private decimal _TIMEDMPREP;
        private decimal _TIMEDMPOST;
        private decimal _TIMEREAD;
        private decimal _TIMESID;
        private decimal _TIMENAVATTR;
        private decimal _TIMEHIERARCHY;
        private int _DBSEL;
        private int _DBTRANS;
        private int _WP_ID;
        
        /// <summary>
        /// 25 characters at offset 0. In the two-byte layout it fills bytes 0 to 49, so HANDLEID
        /// begins at 50.
        /// </summary>
        [RfcFieldAttribute(AbapName="STEPUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("STEPUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string STEPUID {
            get {
                return _STEPUID;
            }
            set {
                _STEPUID = value;
            }
        }
        
        /// <summary>
        /// Four-digit NUM kept as text; it takes 8 bytes in the two-byte layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="HANDLEID", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=25, Offset2=50)]
        [System.Xml.Serialization.XmlElementAttribute("HANDLEID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string HANDLEID {
            get {
                return _HANDLEID;
            }
            set {
                _HANDLEID = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="HANDLETP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=29, Offset2=58)]
        [System.Xml.Serialization.XmlElementAttribute("HANDLETP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string HANDLETP {
            get {
                return _HANDLETP;
            }
            set {
                _HANDLETP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("DMUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DMUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=33, Offset2=66)]
        public string DMUID {
            get {
                return _DMUID;
            }
            set {
                _DMUID = value;
            }
        }
        
        /// <summary>
        /// A 10-digit NUM held as a string, so arithmetic on it needs an explicit parse. It ends at
        /// 58 + 10 = 68, where INFOPROV starts.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ACCESSCNT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ACCESSCNT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=58, Offset2=116)]
        public string ACCESSCNT {
            get {
                return _ACCESSCNT;
            }
            set {
                _ACCESSCNT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("INFOPROV", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="INFOPROV", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=68, Offset2=136)]
        public string INFOPROV {
            get {
                return _INFOPROV;
            }
            set {
                _INFOPROV = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("PARTPROV", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="PARTPROV", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=98, Offset2=196)]
        public string PARTPROV {
            get {
                return _PARTPROV;
            }
            set {
                _PARTPROV = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("AGGREGATE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="AGGREGATE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=128, Offset2=256)]
        public string AGGREGATE {
            get {
                return _AGGREGATE;
            }
            set {
                _AGGREGATE = value;
            }
        }
        
        /// <summary>
        /// TABLTP ends at 159 in the one-byte layout and 318 in the two-byte layout. TIMEDMPREP
        /// starts at 160 and 320, leaving one and two unused bytes.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("TABLTP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TABLTP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=158, Offset2=316)]
        public string TABLTP {
            get {
                return _TABLTP;
            }
            set {
                _TABLTP = value;
            }
        }
        
        /// <summary>
        /// Packed decimal of 11 bytes in both layouts, read with six places after the decimal
        /// point. Eleven bytes hold 21 digits and a sign, which leaves up to 15 whole digits. The
        /// later packed fields follow every 11 bytes: 160, 171, 182, 193, 204, 215.
        /// </summary>
        [RfcFieldAttribute(AbapName="TIMEDMPREP", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=160, Offset2=320)]
        [System.Xml.Serialization.XmlElementAttribute("TIMEDMPREP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMEDMPREP {
            get {
                return _TIMEDMPREP;
            }
            set {
                _TIMEDMPREP = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TIMEDMPOST", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=171, Offset2=331)]
        [System.Xml.Serialization.XmlElementAttribute("TIMEDMPOST", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMEDMPOST {
            get {
                return _TIMEDMPOST;
            }
            set {
                _TIMEDMPOST = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("TIMEREAD", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TIMEREAD", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=182, Offset2=342)]
        public decimal TIMEREAD {
            get {
                return _TIMEREAD;
            }
            set {
                _TIMEREAD = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TIMESID", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=193, Offset2=353)]
        [System.Xml.Serialization.XmlElementAttribute("TIMESID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMESID {
            get {
                return _TIMESID;
            }
            set {
                _TIMESID = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TIMENAVATTR", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=204, Offset2=364)]
        [System.Xml.Serialization.XmlElementAttribute("TIMENAVATTR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMENAVATTR {
            get {
                return _TIMENAVATTR;
            }
            set {
                _TIMENAVATTR = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("TIMEHIERARCHY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TIMEHIERARCHY", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=215, Offset2=375)]
        public decimal TIMEHIERARCHY {
            get {
                return _TIMEHIERARCHY;
            }
            set {
                _TIMEHIERARCHY = value;
            }
        }
        
        /// <summary>
        /// TIMEHIERARCHY ends at 226 and 386, but DBSEL starts at 228 and 388, both multiples of 4.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("DBSEL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DBSEL", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=228, Offset2=388)]
        public int DBSEL {
            get {
                return _DBSEL;
            }
            set {
                _DBSEL = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="DBTRANS", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=232, Offset2=392)]
        [System.Xml.Serialization.XmlElementAttribute("DBTRANS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int DBTRANS {
            get {
                return _DBTRANS;
            }
            set {
                _DBTRANS = value;
            }
        }
        
        /// <summary>
        /// Last field: 236 + 4 = 240 and 396 + 4 = 400, the declared structure lengths.
        /// </summary>
        [RfcFieldAttribute(AbapName="WP_ID", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=236, Offset2=396)]
        [System.Xml.Serialization.XmlElementAttribute("WP_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int WP_ID {
            get {
                return _WP_ID;
            }
            set {
                _WP_ID = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of data-manager rows. It follows the same pattern as the message table, with
    /// casts to RSDDSTATDM.
    /// </summary>
    [Serializable()]
    public class RSDDSTATDMTable : SAP.Connector.SAPTable {
        public override System.Type GetElementType() {
            return typeof(RSDDSTATDM);
        }
        
        public override object CreateNewRow() {
            return new RSDDSTATDM();
        }
        
        /// <summary>
        /// An item of another type in List makes the getter throw InvalidCastException; the setter
        /// stores without a cast.
        /// </summary>
        public RSDDSTATDM this[int index] {
            get {
                return ((RSDDSTATDM)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the index that List.Add reports for the new row.
        /// </summary>
        public int Add(RSDDSTATDM value) {
            return (List.Add(value));
        }
        
        public void Insert(int index, RSDDSTATDM value) {
            List.Insert(index, value);
        }
        
        /// <summary>
        /// Uses the list's equality test; a row that isn't there gives -1 under the IList rule.
        /// </summary>
        public int IndexOf(RSDDSTATDM value) {
            return (List.IndexOf(value));
        }
        
        public bool Contains(RSDDSTATDM value) {
            return (List.Contains(value));
        }
        
        public void Remove(RSDDSTATDM value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// The target array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RSDDSTATDM[] array, int index) {
            ((System.Collections.ICollection)(List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Event input row, 66 bytes in the one-byte layout. Its fields lie back to back there: 9 + 4 +
    /// 4 + 30 + 11 + 8 = 66.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSSTA_S_EVENTINPUT", Length=66, Length2=114)]
    public class RSSTA_S_EVENTINPUT : SAP.Connector.SAPStructure {
        private string _EVENTID;
        private string _HANDLEID;
        private string _HANDLETP;
        private string _OBJNAME;
        private decimal _EVTIME;
        private decimal _EVCOUNT;
        
        /// <summary>
        /// A 9-digit NUM held as text. The two-byte layout doubles it to 18 bytes, so HANDLEID
        /// starts at 18.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EVENTID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="EVENTID", RfcType=RFCTYPE.RFCTYPE_NUM, Length=9, Length2=18, Offset=0, Offset2=0)]
        public string EVENTID {
            get {
                return _EVENTID;
            }
            set {
                _EVENTID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HANDLEID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="HANDLEID", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=9, Offset2=18)]
        public string HANDLEID {
            get {
                return _HANDLEID;
            }
            set {
                _HANDLEID = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HANDLETP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="HANDLETP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=13, Offset2=26)]
        public string HANDLETP {
            get {
                return _HANDLETP;
            }
            set {
                _HANDLETP = value;
            }
        }
        
        /// <summary>
        /// 30 characters from 17 in the one-byte layout, ending at 47; in the two-byte layout it
        /// runs from 34 to 94.
        /// </summary>
        [RfcFieldAttribute(AbapName="OBJNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=17, Offset2=34)]
        [System.Xml.Serialization.XmlElementAttribute("OBJNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJNAME {
            get {
                return _OBJNAME;
            }
            set {
                _OBJNAME = value;
            }
        }
        
        /// <summary>
        /// 11-byte packed decimal with six decimal places, the same form as the packed times of the
        /// data-manager row. It starts at 47, right after OBJNAME (17 + 30).
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EVTIME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="EVTIME", RfcType=RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=47, Offset2=94)]
        public decimal EVTIME {
            get {
                return _EVTIME;
            }
            set {
                _EVTIME = value;
            }
        }
        
        /// <summary>
        /// 8-byte packed decimal, room for 15 digits and a sign. No Decimals value is given here,
        /// unlike EVTIME. It ends the one-byte layout at 58 + 8 = 66.
        /// </summary>
        [RfcFieldAttribute(AbapName="EVCOUNT", RfcType=RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=58, Offset2=105)]
        [System.Xml.Serialization.XmlElementAttribute("EVCOUNT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal EVCOUNT {
            get {
                return _EVCOUNT;
            }
            set {
                _EVCOUNT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed table of event-input rows, passed to the call as I_T_STATISTIC_INFO. It uses the same
    /// wrapper pattern, with casts to RSSTA_S_EVENTINPUT.
    /// </summary>
    [Serializable()]
    public class RSSTA_S_EVENTINPUTTable : SAP.Connector.SAPTable {
        public override System.Type GetElementType() {
            return typeof(RSSTA_S_EVENTINPUT);
        }
        
        public override object CreateNewRow() {
            return new RSSTA_S_EVENTINPUT();
        }
        
        /// <summary>
        /// The getter casts to RSSTA_S_EVENTINPUT and throws InvalidCastException on any other
        /// stored type; the setter stores without a cast.
        /// </summary>
        public RSSTA_S_EVENTINPUT this[int index] {
            get {
                return ((RSSTA_S_EVENTINPUT)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the index that List.Add reports, usable with the indexer.
        /// </summary>
        public int Add(RSSTA_S_EVENTINPUT value) {
            return (List.Add(value));
        }
        
        public void Insert(int index, RSSTA_S_EVENTINPUT value) {
            List.Insert(index, value);
        }
        
        /// <summary>
        /// Uses the list's equality test; under the IList rule, -1 means not found.
        /// </summary>
        public int IndexOf(RSSTA_S_EVENTINPUT value) {
            return (List.IndexOf(value));
        }
        
        public bool Contains(RSSTA_S_EVENTINPUT value) {
            return (List.Contains(value));
        }
        
        public void Remove(RSSTA_S_EVENTINPUT value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies through the ICollection view; the target array needs room for every row from
        /// index onward.
        /// </summary>
        public void CopyTo(RSSTA_S_EVENTINPUT[] array, int index) {
            ((System.Collections.ICollection)(List)).CopyTo(array, index);
        }
    }
}
