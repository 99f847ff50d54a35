/*
 * Exposes four remote ABAP function modules as strongly typed methods on the partial client class,
 * each one a thin wrapper over the SAPInvoke call inherited from SAPClient. Every method copies
 * its IN and INOUT arguments, in declaration order, into an object array and passes that array
 * along with the function's ABAP name. It then unpacks the returned array by position into its out
 * and ref parameters. The attributes on each method and parameter carry the RFC names, types,
 * lengths and optional flags, plus the matching SOAP and XML element names. The methods share no
 * fields of their own and need no particular call order among themselves.
 */
namespace dramevel.bi.et.Communication.RZX0 {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    public partial class BExGeneratedRZX0 : SAPClient {

        /// <summary>
        /// Runs RSZ_X_COMPONENT_LIST_FIND with four table arguments and returns one integer plus
        /// the same four tables. All four tables are declared INOUT, including the three whose ABAP
        /// names start with E_, so they are ref parameters here and travel both ways. Only
        /// I_T_PARAMS is marked Optional=false. The SoapDocumentMethod attribute names the request
        /// element after the ABAP function and the response element with a .Response suffix, a
        /// pattern the other three methods repeat.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_LIST_FIND", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_LIST_FIND", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_COMPONENT_LIST_FIND.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_LIST_FIND")]
        public virtual void RSZ_X_COMPONENT_LIST_FIND(
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")]
                    out  int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_COMP_F4", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fCOMP_--5fF4", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_TREECONTENTTable E_T_COMP_F4, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZX_EPAR_COMP_LIST_FINDTable E_T_PARAMS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TREESTRUCTURE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZX_IPAR_COMP_LIST_FINDTable I_T_PARAMS) {
            // The request array holds only the INOUT tables, in the order the parameters are
            // declared; E_SUBRC is OUT only, so it is not sent. The array carries position and no
            // names, so reordering these entries would hand each table to the wrong ABAP
            // parameter.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_LIST_FIND", new object[] {
                        E_T_COMP_F4,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // Results come back with the OUT value first and the INOUT tables after it, so the
            // returned array has five entries against four sent. Unboxing with (int) throws
            // NullReferenceException if this slot is null and InvalidCastException if it holds
            // anything other than a boxed int.
            E_SUBRC = ((int)(results[0]));
            // Each ref table is reassigned from the returned array rather than read from the
            // object passed in. A caller that keeps its own reference to the old table should read
            // the parameter variable after the call. A wrong element type here throws
            // InvalidCastException.
            E_T_COMP_F4 = ((RSZ_X_TREECONTENTTable)(results[1]));
            // E_T_PARAMS and I_T_PARAMS use different table types, RSZX_EPAR_COMP_LIST_FINDTable
            // and RSZX_IPAR_COMP_LIST_FINDTable, so the casts at indexes 2 and 4 are not
            // interchangeable.
            E_T_PARAMS = ((RSZX_EPAR_COMP_LIST_FINDTable)(results[2]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[3]));
            // I_T_PARAMS is also written back, because it is INOUT like the three E_ tables, even
            // though its name marks it as input.
            I_T_PARAMS = ((RSZX_IPAR_COMP_LIST_FINDTable)(results[4]));
        }
        
        /// <summary>
        /// Wraps RSZ_X_MEMBERS_POPUP_GET: eight scalar inputs, five scalar outputs and one table,
        /// C_T_DEP, that is passed in and replaced on return. Only I_IOBJNM is declared
        /// Optional=false. I_DATETO uses the RFC DATE type but is typed here as a string of length
        /// 8. The one-character flags I_MODE, I_OBJVERS and I_READ_ALL_VALUES are plain strings
        /// whose values this code does not check. Across these parameters Length2 is twice Length
        /// for the CHAR and DATE fields and equal to it for the INT field.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MEMBERS_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MEMBERS_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MEMBERS_POPUP_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_MEMBERS_POPUP_GET")]
        public virtual void RSZ_X_MEMBERS_POPUP_GET(
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_DATETO", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_DATE, Optional=true, Length=8, Length2=16)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fDATETO", IsNullable=false, Namespace="")]
                    string I_DATETO, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_INFOCUBE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fINFOCUBE", IsNullable=false, Namespace="")]
                    string I_INFOCUBE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_IOBJNM", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fIOBJNM", IsNullable=false, Namespace="")]
                    string I_IOBJNM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_MEMBER_EXT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=70, Length2=140)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fMEMBER_--5fEXT", IsNullable=false, Namespace="")]
                    string I_MEMBER_EXT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_MODE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fMODE", IsNullable=false, Namespace="")]
                    string I_MODE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")]
                    string I_OBJVERS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_READ_ALL_VALUES", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fREAD_--5fALL_--5fVALUES", IsNullable=false, Namespace="")]
                    string I_READ_ALL_VALUES, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_TITLE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=60, Length2=120)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fTITLE", IsNullable=false, Namespace="")]
                    string I_TITLE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_CANCELED", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fCANCELED", IsNullable=false, Namespace="")]
                    out  string E_CANCELED, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_MORE_VALUES_EXIST", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fMORE_--5fVALUES_--5fEXIST", IsNullable=false, Namespace="")]
                    out  string E_MORE_VALUES_EXIST, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SELECTED_MEMBER_EXT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=70, Length2=140)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSELECTED_--5fMEMBER_--5fEXT", IsNullable=false, Namespace="")]
                    out  string E_SELECTED_MEMBER_EXT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SELECTED_MEMBER_TEXT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=60, Length2=120)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSELECTED_--5fMEMBER_--5fTEXT", IsNullable=false, Namespace="")]
                    out  string E_SELECTED_MEMBER_TEXT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")]
                    out  int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_DEP", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fDEP", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSRDEPTable C_T_DEP) {
            // Nine entries are sent: the eight IN strings in declaration order, followed by
            // C_T_DEP. A null string or table goes into the array as it is, and this method
            // supplies no defaults for the optional inputs.
            object[] results = this.SAPInvoke("RSZ_X_MEMBERS_POPUP_GET", new object[] {
                        I_DATETO,
                        I_INFOCUBE,
                        I_IOBJNM,
                        I_MEMBER_EXT,
                        I_MODE,
                        I_OBJVERS,
                        I_READ_ALL_VALUES,
                        I_TITLE,
                        C_T_DEP});
            // The six results are the five OUT values in declaration order followed by the INOUT
            // table, so E_CANCELED is at index 0 and C_T_DEP at index 5. The string casts accept a
            // null element and pass it through as null.
            E_CANCELED = ((string)(results[0]));
            E_MORE_VALUES_EXIST = ((string)(results[1]));
            E_SELECTED_MEMBER_EXT = ((string)(results[2]));
            E_SELECTED_MEMBER_TEXT = ((string)(results[3]));
            // E_SUBRC sits at index 4 here, after the four string outputs, unlike the first method
            // where it is at index 0. Each position follows that method's own OUT order, so
            // copying an index from one method to another breaks the mapping.
            E_SUBRC = ((int)(results[4]));
            // C_T_DEP is the only table and the last INOUT parameter, so it takes the final result
            // slot.
            C_T_DEP = ((RSRDEPTable)(results[5]));
        }
        
        /// <summary>
        /// Wraps RSZ_X_COMPONENT_SET, the largest call in the class: six scalar inputs, two scalar
        /// outputs and fourteen tables that are sent and then replaced on return. I_COMPUID and
        /// eleven of the tables are marked Optional=false. C_T_ELTTXT, C_T_UID_SERVER and C_T_VAR
        /// are the three optional tables. I_NODE uses the NUM type with length 10 but is still
        /// typed as a string, so numeric content is not enforced on the .NET side.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_COMPONENT_SET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_SET")]
        public virtual void RSZ_X_COMPONENT_SET(
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=25, Length2=50)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fCOMPUID", IsNullable=false, Namespace="")]
                    string I_COMPUID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_COPY_MODE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fCOPY_--5fMODE", IsNullable=false, Namespace="")]
                    string I_COPY_MODE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGUAGE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fLANGUAGE", IsNullable=false, Namespace="")]
                    string I_LANGUAGE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_NODE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_NUM, Optional=true, Length=10, Length2=20)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fNODE", IsNullable=false, Namespace="")]
                    string I_NODE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")]
                    string I_OBJVERS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_ROLE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fROLE", IsNullable=false, Namespace="")]
                    string I_ROLE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_GENUNIID", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=25, Length2=50)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fGENUNIID", IsNullable=false, Namespace="")]
                    out  string E_GENUNIID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")]
                    out  int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCALC", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_CALCTable C_T_CALC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCELL", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_CELTable C_T_CELL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPDIR", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_COMPDIRTable C_T_COMPDIR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPIC", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_COMPICTable C_T_COMPIC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTATTR", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_ELTATTRTable C_T_ELTATTR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTDIR", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_ELTDIRTable C_T_ELTDIR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPRIO", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_ELTPRIOTable C_T_ELTPRIO, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPROP", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_ELTPROPTable C_T_ELTPROP, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTTXT", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZELTTXTTable C_T_ELTTXT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTXREF", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_ELTXREFTable C_T_ELTXREF, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fRANGE", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_RANGETable C_T_RANGE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fSELECT", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_SELECTTable C_T_SELECT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_UID_SERVER", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fUID_--5fSERVER", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_UID_SERVERTable C_T_UID_SERVER, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)]
                    [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fVAR", IsNullable=false, Namespace="")]
                    [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                    ref  RSZ_X_VARTable C_T_VAR) {
            // Twenty entries go out: the six IN strings and then the fourteen INOUT tables, each
            // group in declaration order. E_GENUNIID and E_SUBRC are OUT only and are absent from
            // this array.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_SET", new object[] {
                        I_COMPUID,
                        I_COPY_MODE,
                        I_LANGUAGE,
                        I_NODE,
                        I_OBJVERS,
                        I_ROLE,
                        C_T_CALC,
                        C_T_CELL,
                        C_T_COMPDIR,
                        C_T_COMPIC,
                        C_T_ELTATTR,
                        C_T_ELTDIR,
                        C_T_ELTPRIO,
                        C_T_ELTPROP,
                        C_T_ELTTXT,
                        C_T_ELTXREF,
                        C_T_RANGE,
                        C_T_SELECT,
                        C_T_UID_SERVER,
                        C_T_VAR});
            // The sixteen results begin with the two OUT values and continue with the fourteen
            // tables in the order they were sent. Each table's result index is therefore its
            // request index minus four; for example, C_T_CALC goes out at request index 6 and
            // comes back at result index 2.
            E_GENUNIID = ((string)(results[0]));
            // The same unboxing rule applies as in the other methods. A null or non-int element at
            // index 1 makes this line throw after E_GENUNIID has already been written, but before
            // any ref table has been reassigned, so the caller keeps its original table
            // references.
            E_SUBRC = ((int)(results[1]));
            C_T_CALC = ((RSZ_X_CALCTable)(results[2]));
            C_T_CELL = ((RSZ_X_CELTable)(results[3]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[4]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[5]));
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[6]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[7]));
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[8]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[9]));
            // C_T_ELTTXT uses RSZELTTXTTable, named without the X_ infix that the neighbouring
            // table types use, so its cast must name that exact type.
            C_T_ELTTXT = ((RSZELTTXTTable)(results[10]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[11]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[12]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[13]));
            C_T_UID_SERVER = ((RSZ_X_UID_SERVERTable)(results[14]));
            // C_T_VAR is the last table sent and received, at result index 15. Adding a parameter
            // to this method means adding it to both arrays and shifting every later index.
            C_T_VAR = ((RSZ_X_VARTable)(results[15]));
        }
        
        /// <summary>
        /// Wraps RSZ_X_HIERARCHY_POPUP_GET, the only method here with no table parameters, so
        /// nothing is passed by ref and all results arrive through out parameters. All three inputs
        /// are marked Optional=true, including I_IOBJNM, which the members call marks as required.
        /// E_IOBJNM is a separate out parameter, so the input string variable is never changed.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_HIERARCHY_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_HIERARCHY_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_HIERARCHY_POPUP_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_HIERARCHY_POPUP_GET")]
        public virtual void RSZ_X_HIERARCHY_POPUP_GET(
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_DATETO", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_DATE, Optional=true, Length=8, Length2=16)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fDATETO", IsNullable=false, Namespace="")]
                    string I_DATETO, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_IOBJNM", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fIOBJNM", IsNullable=false, Namespace="")]
                    string I_IOBJNM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")]
                    string I_OBJVERS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_CANCELED", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fCANCELED", IsNullable=false, Namespace="")]
                    out  string E_CANCELED, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_IOBJNM", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fIOBJNM", IsNullable=false, Namespace="")]
                    out  string E_IOBJNM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SELECTED_HIER_NAME", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSELECTED_--5fHIER_--5fNAME", IsNullable=false, Namespace="")]
                    out  string E_SELECTED_HIER_NAME, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SELECTED_HIER_TEXT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=40, Length2=80)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSELECTED_--5fHIER_--5fTEXT", IsNullable=false, Namespace="")]
                    out  string E_SELECTED_HIER_TEXT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)]
                    [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")]
                    out  int E_SUBRC) {
            // Only the three IN strings are sent, in declaration order. With no INOUT parameters,
            // the request array and the result array share no entries.
            object[] results = this.SAPInvoke("RSZ_X_HIERARCHY_POPUP_GET", new object[] {
                        I_DATETO,
                        I_IOBJNM,
                        I_OBJVERS});
            // The five results map to the OUT parameters in declaration order: four strings, then
            // E_SUBRC at index 4.
            E_CANCELED = ((string)(results[0]));
            E_IOBJNM = ((string)(results[1]));
            E_SELECTED_HIER_NAME = ((string)(results[2]));
            E_SELECTED_HIER_TEXT = ((string)(results[3]));
            // If this cast throws, the four string outputs above have already been written to the
            // caller's variables.
            E_SUBRC = ((int)(results[4]));
        }

    }
}
