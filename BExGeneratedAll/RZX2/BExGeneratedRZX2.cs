/*
 * Wraps a set of remote ABAP function modules as typed C# methods on a SAPClient subclass, one
 * method per function, and also describes each one with SOAP document-style metadata. Each method
 * packs its import and changing arguments into an object array and hands that array, with the
 * function name, to the inherited SAPInvoke. It then unpacks the returned object array by position
 * into its out and ref parameters. Apart from three string constants the class has no fields, so
 * calls share nothing here beyond what the base client holds, and no method requires another to
 * run first. Every method depends on the same positional link between the declared parameters, the
 * request array and the result indexes.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// The class is serializable, and every public method is virtual, so a derived class can
    /// replace a single remote call and leave the others alone. The binding attribute and the
    /// per-method SOAP and XML attributes only describe the web-service shape; each method body
    /// goes through SAPInvoke. In that SOAP shape each table becomes an array whose rows are
    /// elements named item. IsNullable=false makes XmlSerializer leave out a null value instead of
    /// writing an explicit nil element.
    /// </summary>
    [System.SerializableAttribute()]
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    public class BExGeneratedRZX2 : SAPClient {
        
        /// <summary>
        /// The value is the identifier itself, so X_MESSAGE and the literal "X_MESSAGE" are
        /// interchangeable in a comparison.
        /// </summary>
        public const string X_MESSAGE = "X_MESSAGE";
        
        /// <summary>
        /// Like X_MESSAGE, this constant's value is exactly its own name, in upper case with the
        /// underscore kept.
        /// </summary>
        public const string FOLDER_NOT_FOUND = "FOLDER_NOT_FOUND";
        
        /// <summary>
        /// Holds its own name as its value, the same pattern as the two constants above.
        /// </summary>
        public const string NOTHING_FOUND = "NOTHING_FOUND";
        
        /// <summary>
        /// Adds nothing to the base SAPClient initialisation. The RZX2 methods pass only a function
        /// name and an argument array to SAPInvoke, so any connection detail has to come from the
        /// base instance.
        /// </summary>
        public BExGeneratedRZX2() {
        }
        
        /// <summary>
        /// Passes the connection string unchanged to the base constructor; this class neither
        /// parses nor stores it.
        /// </summary>
        public BExGeneratedRZX2(string connectionString) : 
                base(connectionString) {
        }
        
        /// <summary>
        /// Passes the component container to the base constructor and keeps no extra state of its
        /// own.
        /// </summary>
        public BExGeneratedRZX2(System.ComponentModel.IContainer container) : 
                base(container) {
        }
        
        /// <summary>
        /// Maps to the ABAP function RZX2_BTMP_SET; the request element has the same name and the
        /// response element adds ".Response". Of its nine parameters, two are imports (I_DATA,
        /// I_S_PARAMS), three are exports and four are changing. Only the imports and the changing
        /// values go into the request array. I_S_PARAMS, I_T_HEADTXT and I_T_TEXT are declared
        /// non-optional, while I_DATA, the header, the message table and every export are optional.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BTMP_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BTMP_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BTMP_SET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BTMP_SET")]
        public virtual void RZX2_BTMP_SET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    string I_DATA, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    RSDT_IPAR_OBJSET I_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_EPAR_OBJSET E_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_S_HEAD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_BTMPHEAD C_S_HEAD, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_HEADTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_HEADTXTTable I_T_HEADTXT, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_X_TEMPLATETEXTTable I_T_TEXT) {
            // Sends six values in declaration order with the exports left out: I_DATA, I_S_PARAMS,
            // C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT. The array carries no names, so
            // position is the only link between a value and its parameter. The ref arguments are
            // read here before any assignment below. If SAPInvoke throws, none of the caller's out
            // or ref variables has been written yet.
            object[] results = this.SAPInvoke("RZX2_BTMP_SET", new object[] {
                        I_DATA,
                        I_S_PARAMS,
                        C_S_HEAD,
                        E_T_MESSAGE,
                        I_T_HEADTXT,
                        I_T_TEXT});
            // Results come back in the declaration order of every non-import parameter: the three
            // exports take indexes 0 to 2 and the four changing values take 3 to 6. Moving a
            // parameter in the signature without moving its index here would cast the wrong slot.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            // E_S_PARAMS is a pure export, so no value for it went out; slot 1 is its only source.
            E_S_PARAMS = ((RSDT_EPAR_OBJSET)(results[1]));
            // The cast unboxes an int, so a null or non-int slot throws here. By then
            // E_MAX_MESSAGE_TYPE and E_S_PARAMS have already been written to the caller.
            E_SUBRC = ((int)(results[2]));
            // C_S_HEAD is reassigned from slot 3, so after the call the caller's variable holds
            // the returned header object.
            C_S_HEAD = ((RSDT_X_BTMPHEAD)(results[3]));
            // The message table was sent at request index 3 and returns at result index 4, because
            // the exports in front of it outnumber the imports that were dropped.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[4]));
            I_T_HEADTXT = ((RSDT_X_HEADTXTTable)(results[5]));
            // I_T_TEXT is the last slot, 6; only a call that reaches this line has updated every
            // out and ref argument.
            I_T_TEXT = ((RSZW_X_TEMPLATETEXTTable)(results[6]));
        }
        
        /// <summary>
        /// The GET counterpart in shape to RZX2_BTMP_SET. It takes one import structure and returns
        /// five exports: the data string, the message type, the header, the result params and the
        /// return code. All three tables are changing, so E_T_HEADTXT and E_T_TEXT, which are
        /// declared non-optional, are sent as well as returned even though their names read as
        /// outputs.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BTMP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BTMP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BTMP_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BTMP_GET")]
        public virtual void RZX2_BTMP_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    RSDT_IPAR_OBJGET I_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_HEAD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_X_BTMPHEAD E_S_HEAD, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_EPAR_OBJGET E_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HEADTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_HEADTXTTable E_T_HEADTXT, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_X_TEMPLATETEXTTable E_T_TEXT) {
            // The request holds four values: the import I_S_PARAMS followed by the three changing
            // tables in declaration order. None of the five exports is sent.
            object[] results = this.SAPInvoke("RZX2_BTMP_GET", new object[] {
                        I_S_PARAMS,
                        E_T_HEADTXT,
                        E_T_MESSAGE,
                        E_T_TEXT});
            // The five exports occupy indexes 0 to 4 (E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD,
            // E_S_PARAMS, E_SUBRC) and the three tables occupy 5 to 7. The result array is
            // therefore eight long, twice the four-value request.
            E_DATA = ((string)(results[0]));
            E_MAX_MESSAGE_TYPE = ((string)(results[1]));
            // E_S_HEAD is cast to the BTMP header type. RZX2_BITM_GET reads the same slot as
            // RSDT_X_BITMHEAD, so unpacking code copied between the two methods needs this type
            // changed.
            E_S_HEAD = ((RSDT_X_BTMPHEAD)(results[2]));
            E_S_PARAMS = ((RSDT_EPAR_OBJGET)(results[3]));
            // Slot 4 must hold a boxed int. A missing return code ends the method with an
            // exception here instead of reading as zero.
            E_SUBRC = ((int)(results[4]));
            // E_T_HEADTXT went out at request index 1 and returns at result index 5.
            E_T_HEADTXT = ((RSDT_X_HEADTXTTable)(results[5]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[6]));
            // The text table is the final slot, 7. A shorter result array makes this line throw
            // IndexOutOfRangeException after all five exports have already been written.
            E_T_TEXT = ((RSZW_X_TEMPLATETEXTTable)(results[7]));
        }
        
        /// <summary>
        /// Calls RZX2_OBJECT_DELETE. Apart from the E_SUBRC export, all three of its parameters are
        /// non-optional changing tables, so both the input parameters and the results travel as
        /// tables. E_T_USEDBY comes back beside the result params as a separate RSZW_USELISTTable.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_OBJECT_DELETE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_OBJECT_DELETE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_OBJECT_DELETE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_OBJECT_DELETE")]
        public virtual void RZX2_OBJECT_DELETE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_OBJDELETETable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_USEDBY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_USELISTTable E_T_USEDBY, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJDELETETable I_T_PARAMS) {
            // Sends E_T_PARAMS, E_T_USEDBY and I_T_PARAMS in declaration order. The two
            // output-named tables go out too, carrying whatever the caller put in them.
            object[] results = this.SAPInvoke("RZX2_OBJECT_DELETE", new object[] {
                        E_T_PARAMS,
                        E_T_USEDBY,
                        I_T_PARAMS});
            // Index 0 is the only export, E_SUBRC, so every changing table moves up by one. For
            // example, E_T_PARAMS was sent at 0 and comes back at 1.
            E_SUBRC = ((int)(results[0]));
            // The caller's E_T_PARAMS is reassigned from slot 1 and ends up holding the returned
            // table, not necessarily the one passed in.
            E_T_PARAMS = ((RSZW_EPAR_OBJDELETETable)(results[1]));
            // E_T_USEDBY comes from slot 2, one above its request index.
            E_T_USEDBY = ((RSZW_USELISTTable)(results[2]));
            // Even the input table is reassigned, from slot 3.
            I_T_PARAMS = ((RSZW_IPAR_OBJDELETETable)(results[3]));
        }
        
        /// <summary>
        /// RZX2_OPEN_OBJECTS_GET exchanges five changing tables and returns only E_SUBRC as an
        /// export. C_T_PROPS, E_T_PARAMS and I_T_FILTER are declared optional; E_T_NODES and
        /// I_T_PARAMS are not. No check is made on the filter here, so a null or empty I_T_FILTER
        /// is put into the request array as it stands.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_OPEN_OBJECTS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_OPEN_OBJECTS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_OPEN_OBJECTS_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_OPEN_OBJECTS_GET")]
        public virtual void RZX2_OPEN_OBJECTS_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_PROPS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_PROPERTIESTable C_T_PROPS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_NODES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_TREENODESTable E_T_NODES, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_OOBJGETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_FILTER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_FILTERTable I_T_FILTER, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OOBJGETTable I_T_PARAMS) {
            // Five tables go out in declaration order; no import scalars come before them in this
            // call.
            object[] results = this.SAPInvoke("RZX2_OPEN_OBJECTS_GET", new object[] {
                        C_T_PROPS,
                        E_T_NODES,
                        E_T_PARAMS,
                        I_T_FILTER,
                        I_T_PARAMS});
            // E_SUBRC is at index 0, and the five tables follow at 1 to 5 in the order they were
            // sent, each one position higher than in the request.
            E_SUBRC = ((int)(results[0]));
            // C_T_PROPS, sent at request index 0, returns at result index 1.
            C_T_PROPS = ((RSZW_PROPERTIESTable)(results[1]));
            // E_T_NODES comes back as RSZW_TREENODESTable, the same type RZX2_NODE_MANIPULATION
            // returns in E_T_TREENODES.
            E_T_NODES = ((RSZW_TREENODESTable)(results[2]));
            E_T_PARAMS = ((RSZW_EPAR_OOBJGETTable)(results[3]));
            // The filter table is also reassigned from the result. After the call the caller's
            // I_T_FILTER refers to the returned object.
            I_T_FILTER = ((RSZW_FILTERTable)(results[4]));
            // The input parameter table is the last slot, 5.
            I_T_PARAMS = ((RSZW_IPAR_OOBJGETTable)(results[5]));
        }
        
        /// <summary>
        /// RZX2_BOBJ_DEQUEUE returns a one-character maximum message type and E_SUBRC as exports,
        /// and carries messages in an optional changing table. Its I_T_PARAMS has the same
        /// RSZW_IPAR_OBJDEQUEUETable type that RZX2_OBJECT_DEQUEUE takes. Nothing here checks
        /// whether a matching enqueue call was made first; each method is its own SAPInvoke round
        /// trip.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BOBJ_DEQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BOBJ_DEQUEUE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BOBJ_DEQUEUE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BOBJ_DEQUEUE")]
        public virtual void RZX2_BOBJ_DEQUEUE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJDEQUEUETable I_T_PARAMS) {
            // Sends the message table ahead of the parameter table, following declaration order.
            // Any rows the caller already put in E_T_MESSAGE go out with the request.
            object[] results = this.SAPInvoke("RZX2_BOBJ_DEQUEUE", new object[] {
                        E_T_MESSAGE,
                        I_T_PARAMS});
            // The two exports take slots 0 and 1, then E_T_MESSAGE is at 2 and I_T_PARAMS at 3.
            // E_MAX_MESSAGE_TYPE is declared as a one-character RFC field.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            // Unboxes the return code. If it throws, only E_MAX_MESSAGE_TYPE has been written.
            E_SUBRC = ((int)(results[1]));
            // The message table was sent at request index 0 and comes back at result index 2,
            // behind the two exports.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[2]));
            // Parameter table from slot 3, two positions above its request index 1.
            I_T_PARAMS = ((RSZW_IPAR_OBJDEQUEUETable)(results[3]));
        }
        
        /// <summary>
        /// RZX2_MIG3X70_DATA_GET has no import at all. It returns nine optional string exports,
        /// E_DATA1 to E_DATA9, plus a message type and a return code, and has one optional changing
        /// message table. The data strings are typed RFCTYPE_STRING with no declared length, unlike
        /// the one-character message type.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_MIG3X70_DATA_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_MIG3X70_DATA_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_MIG3X70_DATA_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_MIG3X70_DATA_GET")]
        public virtual void RZX2_MIG3X70_DATA_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA1, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA2, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA3", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA3, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA4, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA5", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA5, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA6", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA6, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA7", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA7, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA8", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA8, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA9", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA9, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
            // The request holds only E_T_MESSAGE, the single changing parameter; every other value
            // comes back only in the result.
            object[] results = this.SAPInvoke("RZX2_MIG3X70_DATA_GET", new object[] {
                        E_T_MESSAGE});
            // Eleven exports fill slots 0 to 10 in declaration order and the message table sits at
            // 11, so a one-value request yields a twelve-value result. Because E_DATA1 is slot 0,
            // E_DATAn reads slot n-1; for example, E_DATA9 reads slot 8.
            E_DATA1 = ((string)(results[0]));
            // Each string cast accepts null, so a missing data string reaches the caller as null
            // instead of throwing.
            E_DATA2 = ((string)(results[1]));
            E_DATA3 = ((string)(results[2]));
            E_DATA4 = ((string)(results[3]));
            E_DATA5 = ((string)(results[4]));
            E_DATA6 = ((string)(results[5]));
            E_DATA7 = ((string)(results[6]));
            E_DATA8 = ((string)(results[7]));
            E_DATA9 = ((string)(results[8]));
            // E_MAX_MESSAGE_TYPE follows the nine data strings at slot 9.
            E_MAX_MESSAGE_TYPE = ((string)(results[9]));
            // Unboxes the return code at slot 10. A failure here leaves the nine strings and the
            // message type already assigned.
            E_SUBRC = ((int)(results[10]));
            // The message table is the last slot, 11. A shorter result array throws
            // IndexOutOfRangeException here, after every export has been written.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[11]));
        }
        
        /// <summary>
        /// RZX2_OBJECT_DEQUEUE is the smaller of the two dequeue calls: one non-optional changing
        /// table and E_SUBRC, with no message type or message table, unlike RZX2_BOBJ_DEQUEUE.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_OBJECT_DEQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_OBJECT_DEQUEUE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_OBJECT_DEQUEUE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_OBJECT_DEQUEUE")]
        public virtual void RZX2_OBJECT_DEQUEUE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJDEQUEUETable I_T_PARAMS) {
            // Sends only I_T_PARAMS.
            object[] results = this.SAPInvoke("RZX2_OBJECT_DEQUEUE", new object[] {
                        I_T_PARAMS});
            // E_SUBRC is at 0 and the table at 1. Only these two slots are read, so any extra
            // slots in the result would be ignored.
            E_SUBRC = ((int)(results[0]));
            // If the unboxing above throws, this line never runs and the caller's I_T_PARAMS keeps
            // the table it passed in.
            I_T_PARAMS = ((RSZW_IPAR_OBJDEQUEUETable)(results[1]));
        }
        
        /// <summary>
        /// RZX2_HTML_ESCAPE exchanges two non-optional changing tables, RSZW_IPAR_ESCAPETable and
        /// RSZW_EPAR_ESCAPETable, and returns E_SUBRC. No escaping happens on the C# side; the
        /// method only moves both tables through SAPInvoke.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_HTML_ESCAPE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_HTML_ESCAPE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_HTML_ESCAPE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_HTML_ESCAPE")]
        public virtual void RZX2_HTML_ESCAPE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_ESCAPETable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_ESCAPETable I_T_PARAMS) {
            // E_T_PARAMS is listed before I_T_PARAMS because the signature declares it first. The
            // array follows declaration order, not the input or output reading of the names.
            object[] results = this.SAPInvoke("RZX2_HTML_ESCAPE", new object[] {
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Return code at 0, E_T_PARAMS at 1, I_T_PARAMS at 2. The two tables have different
            // types, so swapped indexes would fail with InvalidCastException instead of silently
            // mixing them.
            E_SUBRC = ((int)(results[0]));
            // The caller's E_T_PARAMS is replaced by the returned escape-result table.
            E_T_PARAMS = ((RSZW_EPAR_ESCAPETable)(results[1]));
            // The input table is reassigned last, from slot 2.
            I_T_PARAMS = ((RSZW_IPAR_ESCAPETable)(results[2]));
        }
        
        /// <summary>
        /// RZX2_ITEM_GET returns item data through five tables: blob data, blob info, items, item
        /// attributes and result params. With I_T_PARAMS, all six tables are declared changing and
        /// non-optional, and E_SUBRC is the only export.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_ITEM_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_ITEM_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_ITEM_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_ITEM_GET")]
        public virtual void RZX2_ITEM_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable E_T_BLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable E_T_BLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMTable E_T_ITEM, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMATTRTable E_T_ITEMATTR, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_ITEMGETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_ITEMGETTable I_T_PARAMS) {
            // Six tables go out in declaration order. The four E_T_ item tables travel in the
            // request too, so whatever the caller put in them is sent.
            object[] results = this.SAPInvoke("RZX2_ITEM_GET", new object[] {
                        E_T_BLOBDATA,
                        E_T_BLOBINFO,
                        E_T_ITEM,
                        E_T_ITEMATTR,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // After E_SUBRC at 0, each table returns one slot above its request index.
            // E_T_BLOBDATA went out at 0 and returns at 1; I_T_PARAMS went out at 5 and returns at
            // 6.
            E_SUBRC = ((int)(results[0]));
            // E_T_BLOBDATA and E_T_BLOBINFO have different table types, so a mixed-up index here
            // throws instead of assigning the wrong table.
            E_T_BLOBDATA = ((RSZW_BLOBDATATable)(results[1]));
            // Blob info from slot 2.
            E_T_BLOBINFO = ((RSZW_BLOBINFOTable)(results[2]));
            // The item table from slot 3 has the same RSZW_ITEMTable type that RZX2_ITEM_SET and
            // the template calls exchange.
            E_T_ITEM = ((RSZW_ITEMTable)(results[3]));
            // Item attributes arrive at slot 4, between the items and the result params.
            E_T_ITEMATTR = ((RSZW_ITEMATTRTable)(results[4]));
            // The ITEMGET result params are at slot 5.
            E_T_PARAMS = ((RSZW_EPAR_ITEMGETTable)(results[5]));
            // The input parameter table is reassigned last, from slot 6.
            I_T_PARAMS = ((RSZW_IPAR_ITEMGETTable)(results[6]));
        }
        
        /// <summary>
        /// RZX2_TREE_DELETE_RFC takes one non-optional changing table and returns only E_SUBRC. Its
        /// table type, RSZW_IPAR_OBJ_DELETETable with an underscore, is different from the
        /// RSZW_IPAR_OBJDELETETable that RZX2_OBJECT_DELETE takes, despite the near-identical
        /// names.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_TREE_DELETE_RFC", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_TREE_DELETE_RFC", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_TREE_DELETE_RFC.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_TREE_DELETE_RFC")]
        public virtual void RZX2_TREE_DELETE_RFC(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJ_DELETETable I_T_PARAMS) {
            // The request holds the single parameter table.
            object[] results = this.SAPInvoke("RZX2_TREE_DELETE_RFC", new object[] {
                        I_T_PARAMS});
            // Unboxes the return code from slot 0. If that throws, the caller's I_T_PARAMS stays
            // as it was passed.
            E_SUBRC = ((int)(results[0]));
            // The parameter table comes back from slot 1.
            I_T_PARAMS = ((RSZW_IPAR_OBJ_DELETETable)(results[1]));
        }
        
        /// <summary>
        /// RZX2_ITEM_SET uses the same table types as RZX2_ITEM_GET for blob data, blob info, items
        /// and item attributes. Here those four are named C_T_, followed by E_T_PARAMS and
        /// I_T_PARAMS of the ITEMSET types. All six are non-optional changing tables, sent and then
        /// replaced.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_ITEM_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_ITEM_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_ITEM_SET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_ITEM_SET")]
        public virtual void RZX2_ITEM_SET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_BLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable C_T_BLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_BLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable C_T_BLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMTable C_T_ITEM, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ITEMATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMATTRTable C_T_ITEMATTR, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_ITEMSETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_ITEMSETTable I_T_PARAMS) {
            // The six-table order matches RZX2_ITEM_GET, with C_T_ in place of E_T_. The first
            // four positions of the two calls take the same table types.
            object[] results = this.SAPInvoke("RZX2_ITEM_SET", new object[] {
                        C_T_BLOBDATA,
                        C_T_BLOBINFO,
                        C_T_ITEM,
                        C_T_ITEMATTR,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // The slot layout matches RZX2_ITEM_GET: E_SUBRC at 0 and tables at 1 to 6, with the
            // ITEMSET parameter types at 5 and 6.
            E_SUBRC = ((int)(results[0]));
            // C_T_BLOBDATA, sent at 0, returns at 1.
            C_T_BLOBDATA = ((RSZW_BLOBDATATable)(results[1]));
            C_T_BLOBINFO = ((RSZW_BLOBINFOTable)(results[2]));
            // C_T_ITEM is reassigned from slot 3, so the caller sees the item table as returned,
            // not as sent.
            C_T_ITEM = ((RSZW_ITEMTable)(results[3]));
            C_T_ITEMATTR = ((RSZW_ITEMATTRTable)(results[4]));
            // The ITEMSET result params are at slot 5; their type differs from the ITEMGET result
            // type, so the two calls cannot share this variable.
            E_T_PARAMS = ((RSZW_EPAR_ITEMSETTable)(results[5]));
            // The input parameter table is the last slot, 6.
            I_T_PARAMS = ((RSZW_IPAR_ITEMSETTable)(results[6]));
        }
        
        /// <summary>
        /// RZX2_OBJECT_ENQUEUE takes RSZW_IPAR_OBJENQUEUETable, the same type as RZX2_BOBJ_ENQUEUE,
        /// but returns only E_SUBRC, with no message type or message table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_OBJECT_ENQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_OBJECT_ENQUEUE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_OBJECT_ENQUEUE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_OBJECT_ENQUEUE")]
        public virtual void RZX2_OBJECT_ENQUEUE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJENQUEUETable I_T_PARAMS) {
            // The request holds only the parameter table.
            object[] results = this.SAPInvoke("RZX2_OBJECT_ENQUEUE", new object[] {
                        I_T_PARAMS});
            // Return code from slot 0. If unboxing fails, the table below is never reassigned.
            E_SUBRC = ((int)(results[0]));
            // The parameter table comes back from slot 1.
            I_T_PARAMS = ((RSZW_IPAR_OBJENQUEUETable)(results[1]));
        }
        
        /// <summary>
        /// RZX2_GET_STYLESHEETS takes an RSZW_IPAR_STYLESHTable and exchanges E_T_LIST, typed
        /// W3HTMLTable. Both are non-optional changing tables, so E_T_LIST is also sent before it
        /// is replaced.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_GET_STYLESHEETS", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_GET_STYLESHEETS", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_GET_STYLESHEETS.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_GET_STYLESHEETS")]
        public virtual void RZX2_GET_STYLESHEETS(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_LIST", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref W3HTMLTable E_T_LIST, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_STYLESHTable I_T_PARAMS) {
            // E_T_LIST goes ahead of I_T_PARAMS, as declared.
            object[] results = this.SAPInvoke("RZX2_GET_STYLESHEETS", new object[] {
                        E_T_LIST,
                        I_T_PARAMS});
            // Return code at 0, list at 1, parameters at 2.
            E_SUBRC = ((int)(results[0]));
            // The caller's E_T_LIST now holds the returned W3HTMLTable.
            E_T_LIST = ((W3HTMLTable)(results[1]));
            // The parameter table is reassigned last, from slot 2.
            I_T_PARAMS = ((RSZW_IPAR_STYLESHTable)(results[2]));
        }
        
        /// <summary>
        /// RZX2_IVIEW_SAVE sends one non-optional changing table of type RSZW_IPAR_URLSETTable and
        /// returns E_SUBRC; it has no separate result params or messages.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_IVIEW_SAVE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_IVIEW_SAVE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_IVIEW_SAVE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_IVIEW_SAVE")]
        public virtual void RZX2_IVIEW_SAVE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_URLSETTable I_T_PARAMS) {
            // The request holds only I_T_PARAMS.
            object[] results = this.SAPInvoke("RZX2_IVIEW_SAVE", new object[] {
                        I_T_PARAMS});
            // Return code at slot 0; the URLSET table follows at slot 1.
            E_SUBRC = ((int)(results[0]));
            // The caller's table is replaced by the one returned.
            I_T_PARAMS = ((RSZW_IPAR_URLSETTable)(results[1]));
        }
        
        /// <summary>
        /// RZX2_TEMPLATE_INFO_GET has ten changing tables and E_SUBRC. Two pairs share types:
        /// E_T_BLOBDATA and E_T_ITEMBLOBDATA are both RSZW_BLOBDATATable, and E_T_BLOBINFO and
        /// E_T_ITEMBLOBINFO are both RSZW_BLOBINFOTable. The compiler therefore cannot catch a swap
        /// between the template-level and item-level blob tables. It also exchanges a query-view
        /// table, which RZX2_TEMPLATE_GET does not have.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_TEMPLATE_INFO_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_TEMPLATE_INFO_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_TEMPLATE_INFO_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_TEMPLATE_INFO_GET")]
        public virtual void RZX2_TEMPLATE_INFO_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMTable C_T_ITEM, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_QUERYVIEW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_QUERYVIEWTable C_T_QUERYVIEW, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable E_T_BLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable E_T_BLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMATTRTable E_T_ITEMATTR, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMBLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable E_T_ITEMBLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMBLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable E_T_ITEMBLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_TMPLINFOGETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TEMPLATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_TEMPLATETable E_T_TEMPLATE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_TMPLINFOGETTable I_T_PARAMS) {
            // All ten tables go out in declaration order, from C_T_ITEM first to I_T_PARAMS last.
            object[] results = this.SAPInvoke("RZX2_TEMPLATE_INFO_GET", new object[] {
                        C_T_ITEM,
                        C_T_QUERYVIEW,
                        E_T_BLOBDATA,
                        E_T_BLOBINFO,
                        E_T_ITEMATTR,
                        E_T_ITEMBLOBDATA,
                        E_T_ITEMBLOBINFO,
                        E_T_PARAMS,
                        E_T_TEMPLATE,
                        I_T_PARAMS});
            // E_SUBRC at 0 moves every table up by one. C_T_ITEM, sent at 0, returns at 1, and
            // I_T_PARAMS, sent at 9, returns at 10, giving an eleven-slot result.
            E_SUBRC = ((int)(results[0]));
            // The item table is reassigned from slot 1.
            C_T_ITEM = ((RSZW_ITEMTable)(results[1]));
            // The query-view table, RSZW_QUERYVIEWTable, is at slot 2.
            C_T_QUERYVIEW = ((RSZW_QUERYVIEWTable)(results[2]));
            // Slots 3 and 6 both hold RSZW_BLOBDATATable. Exchanging those two indexes would still
            // cast without error and silently swap template blob data with item blob data.
            E_T_BLOBDATA = ((RSZW_BLOBDATATable)(results[3]));
            // Slots 4 and 7 are likewise both RSZW_BLOBINFOTable.
            E_T_BLOBINFO = ((RSZW_BLOBINFOTable)(results[4]));
            // Item attributes are at slot 5, between the two blob groups.
            E_T_ITEMATTR = ((RSZW_ITEMATTRTable)(results[5]));
            // Item-level blob data is at slot 6, three above the template-level blob data.
            E_T_ITEMBLOBDATA = ((RSZW_BLOBDATATable)(results[6]));
            // Item-level blob info is at slot 7.
            E_T_ITEMBLOBINFO = ((RSZW_BLOBINFOTable)(results[7]));
            // The TMPLINFOGET result params are at slot 8.
            E_T_PARAMS = ((RSZW_EPAR_TMPLINFOGETTable)(results[8]));
            // E_T_TEMPLATE at slot 9 is RSZW_TEMPLATETable, the type that RZX2_TEMPLATE_SET and
            // RZX2_TEMPLATE_GET exchange as C_T_TEMPLATE.
            E_T_TEMPLATE = ((RSZW_TEMPLATETable)(results[9]));
            // The input parameter table is the last slot, 10.
            I_T_PARAMS = ((RSZW_IPAR_TMPLINFOGETTable)(results[10]));
        }
        
        /// <summary>
        /// RZX2_TEMPLATE_SET is the only template call with a string import, the optional
        /// I_TEMPLATE, placed ahead of the tables. It also exchanges template blob data, blob info
        /// and template rows as changing tables, plus E_T_PARAMS and I_T_PARAMS, all non-optional.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_TEMPLATE_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_TEMPLATE_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_TEMPLATE_SET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_TEMPLATE_SET")]
        public virtual void RZX2_TEMPLATE_SET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_TEMPLATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    string I_TEMPLATE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_BLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable C_T_BLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_BLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable C_T_BLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_TEMPLATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_TEMPLATETable C_T_TEMPLATE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_TMPLSETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_TMPLSETTable I_T_PARAMS) {
            // I_TEMPLATE leads the six-value request as the import, and the five tables follow in
            // declaration order. A null I_TEMPLATE is put into the array as it stands.
            object[] results = this.SAPInvoke("RZX2_TEMPLATE_SET", new object[] {
                        I_TEMPLATE,
                        C_T_BLOBDATA,
                        C_T_BLOBINFO,
                        C_T_TEMPLATE,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // The import is not returned, and E_SUBRC takes slot 0 in its place. So C_T_BLOBDATA
            // is at index 1 in both the request and the result, and the same holds for each table
            // after it.
            E_SUBRC = ((int)(results[0]));
            // C_T_BLOBDATA is reassigned from slot 1.
            C_T_BLOBDATA = ((RSZW_BLOBDATATable)(results[1]));
            // C_T_BLOBINFO is at slot 2.
            C_T_BLOBINFO = ((RSZW_BLOBINFOTable)(results[2]));
            // C_T_TEMPLATE returns at slot 3 and replaces the caller's template table.
            C_T_TEMPLATE = ((RSZW_TEMPLATETable)(results[3]));
            // The TMPLSET result params are at slot 4.
            E_T_PARAMS = ((RSZW_EPAR_TMPLSETTable)(results[4]));
            // The input parameter table is the last slot, 5.
            I_T_PARAMS = ((RSZW_IPAR_TMPLSETTable)(results[5]));
        }
        
        /// <summary>
        /// RZX2_BITM_SET has the same parameter shape as RZX2_BTMP_SET, including I_DATA,
        /// I_S_PARAMS and the two text tables, but its header is RSDT_X_BITMHEAD. Passing a BTMP
        /// header here is a compile error, so the two header types cannot be mixed by accident.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BITM_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BITM_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BITM_SET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BITM_SET")]
        public virtual void RZX2_BITM_SET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    string I_DATA, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    RSDT_IPAR_OBJSET I_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_EPAR_OBJSET E_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_S_HEAD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_BITMHEAD C_S_HEAD, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_HEADTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_HEADTXTTable I_T_HEADTXT, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_X_TEMPLATETEXTTable I_T_TEXT) {
            // The same six-value request as RZX2_BTMP_SET: two imports, then the header and the
            // three tables.
            object[] results = this.SAPInvoke("RZX2_BITM_SET", new object[] {
                        I_DATA,
                        I_S_PARAMS,
                        C_S_HEAD,
                        E_T_MESSAGE,
                        I_T_HEADTXT,
                        I_T_TEXT});
            // Indexes match RZX2_BTMP_SET: exports at 0 to 2, changing values at 3 to 6.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            // E_S_PARAMS uses the same RSDT_EPAR_OBJSET type as in RZX2_BTMP_SET.
            E_S_PARAMS = ((RSDT_EPAR_OBJSET)(results[1]));
            // Unboxes the return code; a null slot throws after the message type and params have
            // been written.
            E_SUBRC = ((int)(results[2]));
            // Slot 3 is cast to the BITM header, so a BTMP header object there would throw
            // InvalidCastException.
            C_S_HEAD = ((RSDT_X_BITMHEAD)(results[3]));
            // The message table, sent at request index 3, returns at result index 4.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[4]));
            I_T_HEADTXT = ((RSDT_X_HEADTXTTable)(results[5]));
            // The text table is the last slot, 6.
            I_T_TEXT = ((RSZW_X_TEMPLATETEXTTable)(results[6]));
        }
        
        /// <summary>
        /// RZX2_OBJECT_SAVE_CHECK sends RSZW_IPAR_OBJSAVECHKTable rows and receives
        /// RSZW_EPAR_OBJSAVECHKTable rows plus E_SUBRC. The method does not act on the outcome; the
        /// caller reads E_SUBRC and E_T_PARAMS.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_OBJECT_SAVE_CHECK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_OBJECT_SAVE_CHECK", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_OBJECT_SAVE_CHECK.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_OBJECT_SAVE_CHECK")]
        public virtual void RZX2_OBJECT_SAVE_CHECK(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_OBJSAVECHKTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJSAVECHKTable I_T_PARAMS) {
            // E_T_PARAMS goes first, as declared.
            object[] results = this.SAPInvoke("RZX2_OBJECT_SAVE_CHECK", new object[] {
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Return code at 0, result params at 1, input params at 2.
            E_SUBRC = ((int)(results[0]));
            // The caller's E_T_PARAMS is replaced by the returned check results.
            E_T_PARAMS = ((RSZW_EPAR_OBJSAVECHKTable)(results[1]));
            // The input table is reassigned last.
            I_T_PARAMS = ((RSZW_IPAR_OBJSAVECHKTable)(results[2]));
        }
        
        /// <summary>
        /// RZX2_BOBJ_ENQUEUE has the same shape as RZX2_BOBJ_DEQUEUE except for the parameter table
        /// type, RSZW_IPAR_OBJENQUEUETable. It returns a one-character maximum message type and
        /// E_SUBRC, and exchanges an optional message table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BOBJ_ENQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BOBJ_ENQUEUE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BOBJ_ENQUEUE.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BOBJ_ENQUEUE")]
        public virtual void RZX2_BOBJ_ENQUEUE(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_OBJENQUEUETable I_T_PARAMS) {
            // Message table first, then the parameter table.
            object[] results = this.SAPInvoke("RZX2_BOBJ_ENQUEUE", new object[] {
                        E_T_MESSAGE,
                        I_T_PARAMS});
            // Exports at 0 and 1 and tables at 2 and 3, matching RZX2_BOBJ_DEQUEUE slot for slot.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            // Unboxing a null slot here throws, with only the message type already assigned.
            E_SUBRC = ((int)(results[1]));
            // The message table comes back at slot 2 after being sent at 0.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[2]));
            // The parameter table is the last slot, 3.
            I_T_PARAMS = ((RSZW_IPAR_OBJENQUEUETable)(results[3]));
        }
        
        /// <summary>
        /// RZX2_NODE_MANIPULATION uses the RZX2_-prefixed property tables for its input and result
        /// params and returns tree nodes as RSZW_TREENODESTable. All three are non-optional
        /// changing tables.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_NODE_MANIPULATION", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_NODE_MANIPULATION", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_NODE_MANIPULATION.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_NODE_MANIPULATION")]
        public virtual void RZX2_NODE_MANIPULATION(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RZX2_EPAR_NODE_PROPERTIESTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TREENODES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_TREENODESTable E_T_TREENODES, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RZX2_IPAR_NODE_PROPERTIESTable I_T_PARAMS) {
            // Sends E_T_PARAMS, E_T_TREENODES and I_T_PARAMS in that order.
            object[] results = this.SAPInvoke("RZX2_NODE_MANIPULATION", new object[] {
                        E_T_PARAMS,
                        E_T_TREENODES,
                        I_T_PARAMS});
            // E_SUBRC at 0, then the three tables at 1 to 3, each one above its request index.
            E_SUBRC = ((int)(results[0]));
            // The node-properties result table is at slot 1.
            E_T_PARAMS = ((RZX2_EPAR_NODE_PROPERTIESTable)(results[1]));
            // The node table replaces the caller's E_T_TREENODES. It has the same type as
            // E_T_NODES from RZX2_OPEN_OBJECTS_GET.
            E_T_TREENODES = ((RSZW_TREENODESTable)(results[2]));
            // The input properties table is the last slot, 3.
            I_T_PARAMS = ((RZX2_IPAR_NODE_PROPERTIESTable)(results[3]));
        }
        
        /// <summary>
        /// RZX2_TEMPLATE_GET returns the template as the string export E_TEMPLATE, along with nine
        /// changing tables. Like RZX2_TEMPLATE_INFO_GET it has two blob-data tables of one type and
        /// two blob-info tables of another. It has no query-view table and takes C_T_TEMPLATE as
        /// its first table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_TEMPLATE_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_TEMPLATE_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_TEMPLATE_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_TEMPLATE_GET")]
        public virtual void RZX2_TEMPLATE_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_TEMPLATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_TEMPLATE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_TEMPLATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_TEMPLATETable C_T_TEMPLATE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable E_T_BLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_BLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable E_T_BLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMTable E_T_ITEM, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_ITEMATTRTable E_T_ITEMATTR, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMBLOBDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBDATATable E_T_ITEMBLOBDATA, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEMBLOBINFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_BLOBINFOTable E_T_ITEMBLOBINFO, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_EPAR_TMPLGETTable E_T_PARAMS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_IPAR_TMPLGETTable I_T_PARAMS) {
            // Nine tables go out in declaration order; E_SUBRC and E_TEMPLATE are exports and are
            // not sent.
            object[] results = this.SAPInvoke("RZX2_TEMPLATE_GET", new object[] {
                        C_T_TEMPLATE,
                        E_T_BLOBDATA,
                        E_T_BLOBINFO,
                        E_T_ITEM,
                        E_T_ITEMATTR,
                        E_T_ITEMBLOBDATA,
                        E_T_ITEMBLOBINFO,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Two exports come first here, E_SUBRC at 0 and E_TEMPLATE at 1, so the tables start
            // at slot 2. C_T_TEMPLATE, sent at 0, comes back at 2, and I_T_PARAMS, sent at 8,
            // comes back at 10.
            E_SUBRC = ((int)(results[0]));
            // E_TEMPLATE is cast to string, so a null slot gives a null template instead of
            // throwing, unlike the int unboxing above it.
            E_TEMPLATE = ((string)(results[1]));
            // The template table is reassigned from slot 2.
            C_T_TEMPLATE = ((RSZW_TEMPLATETable)(results[2]));
            // Template-level blob data at slot 3 and item-level blob data at slot 7 share
            // RSZW_BLOBDATATable, so the cast cannot detect swapped indexes.
            E_T_BLOBDATA = ((RSZW_BLOBDATATable)(results[3]));
            // The same applies to blob info at slots 4 and 8.
            E_T_BLOBINFO = ((RSZW_BLOBINFOTable)(results[4]));
            // Items at slot 5 use the shared RSZW_ITEMTable type.
            E_T_ITEM = ((RSZW_ITEMTable)(results[5]));
            // Item attributes are at slot 6.
            E_T_ITEMATTR = ((RSZW_ITEMATTRTable)(results[6]));
            E_T_ITEMBLOBDATA = ((RSZW_BLOBDATATable)(results[7]));
            E_T_ITEMBLOBINFO = ((RSZW_BLOBINFOTable)(results[8]));
            // The TMPLGET result params are at slot 9.
            E_T_PARAMS = ((RSZW_EPAR_TMPLGETTable)(results[9]));
            // The input parameter table is the last slot, 10; reaching this line means every out
            // and ref argument has been updated.
            I_T_PARAMS = ((RSZW_IPAR_TMPLGETTable)(results[10]));
        }
        
        /// <summary>
        /// RZX2_TLOGO_TEXTS_GET is the only call here without E_SUBRC, and it has no export at all.
        /// It takes two character imports, I_ACTION declared with Length 30 and I_OBJVERS with
        /// Length 1. Its two non-optional changing tables have the same type,
        /// RSZW_T_X_TLOGO_PROPERTIES.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_TLOGO_TEXTS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_TLOGO_TEXTS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_TLOGO_TEXTS_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_TLOGO_TEXTS_GET")]
        public virtual void RZX2_TLOGO_TEXTS_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_ACTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT, Length=30, Length2=60)]
                    string I_ACTION, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT, Length=1, Length2=2)]
                    string I_OBJVERS, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TLOGO_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_T_X_TLOGO_PROPERTIES E_T_TLOGO_PROPERTIES, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_TLOGO_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_T_X_TLOGO_PROPERTIES I_T_TLOGO_PROPERTIES) {
            // Both imports go first, then the two tables. The strings are put in as given; nothing
            // here checks them against the declared field lengths.
            object[] results = this.SAPInvoke("RZX2_TLOGO_TEXTS_GET", new object[] {
                        I_ACTION,
                        I_OBJVERS,
                        E_T_TLOGO_PROPERTIES,
                        I_T_TLOGO_PROPERTIES});
            // With no exports, slot 0 holds the first changing table, so the result is the request
            // minus its two imports: E_T_TLOGO_PROPERTIES, sent at 2, returns at 0. Both slots
            // hold the same type, so swapping 0 and 1 would cast without any error.
            E_T_TLOGO_PROPERTIES = ((RSZW_T_X_TLOGO_PROPERTIES)(results[0]));
            // The input properties table is reassigned from slot 1; no return code is unpacked at
            // any point in this method.
            I_T_TLOGO_PROPERTIES = ((RSZW_T_X_TLOGO_PROPERTIES)(results[1]));
        }
        
        /// <summary>
        /// RZX2_BITM_GET is the BITM counterpart of RZX2_BTMP_GET. Its layout is identical except
        /// for E_S_HEAD, which is typed RSDT_X_BITMHEAD. It also takes RSDT_IPAR_OBJGET as input
        /// and returns RSDT_EPAR_OBJGET as its result params.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RZX2_BITM_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RZX2_BITM_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RZX2_BITM_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RZX2_BITM_GET")]
        public virtual void RZX2_BITM_GET(
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_IMPORT)]
                    RSDT_IPAR_OBJGET I_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out string E_DATA, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=1, Length2=2)]
                    out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_HEAD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_X_BITMHEAD E_S_HEAD, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT)]
                    out RSDT_EPAR_OBJGET E_S_PARAMS, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_EXPORT, Length=4, Length2=4)]
                    out int E_SUBRC, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HEADTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSDT_X_HEADTXTTable E_T_HEADTXT, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFC_CHANGING)]
                    ref RSZW_X_TEMPLATETEXTTable E_T_TEXT) {
            // I_S_PARAMS followed by the three changing tables, four values in all.
            object[] results = this.SAPInvoke("RZX2_BITM_GET", new object[] {
                        I_S_PARAMS,
                        E_T_HEADTXT,
                        E_T_MESSAGE,
                        E_T_TEXT});
            // Eight slots: five exports at 0 to 4 and the tables at 5 to 7.
            E_DATA = ((string)(results[0]));
            E_MAX_MESSAGE_TYPE = ((string)(results[1]));
            // This header cast is the only line where the unpacking differs from RZX2_BTMP_GET.
            E_S_HEAD = ((RSDT_X_BITMHEAD)(results[2]));
            E_S_PARAMS = ((RSDT_EPAR_OBJGET)(results[3]));
            // A null return-code slot throws here, leaving E_DATA, the message type, the header
            // and the params already written.
            E_SUBRC = ((int)(results[4]));
            // The header-text table, sent at request index 1, returns at result index 5.
            E_T_HEADTXT = ((RSDT_X_HEADTXTTable)(results[5]));
            // The message table is at slot 6.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[6]));
            // E_T_TEXT is the last slot, 7. Only a call that reaches this line has updated every
            // out and ref argument.
            E_T_TEXT = ((RSZW_X_TEMPLATETEXTTable)(results[7]));
        }
    }
}
