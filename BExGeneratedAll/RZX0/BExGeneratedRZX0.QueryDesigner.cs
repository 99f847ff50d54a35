#pragma warning disable 1591

namespace dramevel.bi.et.Communication.RZX0 {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    public partial class BExGeneratedRZX0 : SAPClient {
        
        /// <summary>
        /// Sends seven tables and no scalar imports. Every table, I_T_PARAMS included, is
        /// bidirectional and not optional, and each one the caller passes is replaced by the table
        /// that comes back. The method is virtual, so a subclass can override it to replace the
        /// remote call.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_VARIABLES_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_VARIABLES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_VARIABLES_GET", ResponseElementName="RSZ_X_VARIABLES_GET.Response")]
        public virtual void RSZ_X_VARIABLES_GET([RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_T_DATEVARS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fDATEVARS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VARIABLESTable E_T_DATEVARS, [RfcParameterAttribute(AbapName="E_T_HIERVARS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fHIERVARS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VARIABLESTable E_T_HIERVARS, [RfcParameterAttribute(AbapName="E_T_HNODEVARS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fHNODEVARS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VARIABLESTable E_T_HNODEVARS, [RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_VAR_GETTable E_T_PARAMS, [RfcParameterAttribute(AbapName="E_T_VALUEVARS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fVALUEVARS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VARIABLESTable E_T_VALUEVARS, [RfcParameterAttribute(AbapName="E_T_VERSVARS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fVERSVARS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VARIABLESTable E_T_VERSVARS, [RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_VAR_GETTable I_T_PARAMS) {
            // Only parameters that hold a value go into this array. E_SUBRC is an out parameter,
            // and C# forbids reading it before assignment, so it is absent here but present in the
            // reply.
            object[] results = this.SAPInvoke("RSZ_X_VARIABLES_GET", new object[] {
                        E_T_DATEVARS,
                        E_T_HIERVARS,
                        E_T_HNODEVARS,
                        E_T_PARAMS,
                        E_T_VALUEVARS,
                        E_T_VERSVARS,
                        I_T_PARAMS});
            // Unboxing to Int32 throws NullReferenceException if this slot is null and
            // InvalidCastException if it holds another type, so a missing return code fails here
            // rather than becoming 0.
            E_SUBRC = ((System.Int32)(results[0]));
            // The reply mirrors the out and ref parameters in signature order: E_SUBRC at 0, the
            // six E_T tables at 1 to 6 and I_T_PARAMS at 7. A shorter array throws
            // IndexOutOfRangeException.
            E_T_DATEVARS = ((RSZX_VARIABLESTable)(results[1]));
            // Five of these tables share RSZX_VARIABLESTable, so swapping two of their indices
            // would not throw but would silently hand the caller the wrong table.
            E_T_HIERVARS = ((RSZX_VARIABLESTable)(results[2]));
            E_T_HNODEVARS = ((RSZX_VARIABLESTable)(results[3]));
            // Index 4 and index 7 have types of their own, so a misplaced index there throws
            // InvalidCastException unless the slot is null.
            E_T_PARAMS = ((RSZX_EPAR_VAR_GETTable)(results[4]));
            E_T_VALUEVARS = ((RSZX_VARIABLESTable)(results[5]));
            E_T_VERSVARS = ((RSZX_VARIABLESTable)(results[6]));
            // The caller's input table variable is reassigned to the returned table, so keep a
            // separate reference if the rows that were sent are still needed.
            I_T_PARAMS = ((RSZX_IPAR_VAR_GETTable)(results[7]));
        }

        /// <summary>
        /// Mixes four scalar imports with three tables. I_ELTUID is a 25-character field and the
        /// three flags are one character each. I_IS_QUERY is required, while I_IS_APOLLO and
        /// I_OBJVERS are marked optional, yet C# still demands an argument for each. Of the tables,
        /// only E_T_WHERE_USED_LIST is not optional.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_WHERE_USED_LIST_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_WHERE_USED_LIST_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_WHERE_USED_LIST_GET", ResponseElementName="RSZ_X_WHERE_USED_LIST_GET.Response")]
        public virtual void RSZ_X_WHERE_USED_LIST_GET([RfcParameterAttribute(AbapName="I_ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=RFCINOUT.IMPORT, Length=25, Length2=50)] [XmlElementAttribute("I_--5fELTUID", IsNullable=false, Namespace="")] System.String I_ELTUID, [RfcParameterAttribute(AbapName="I_IS_APOLLO", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fIS_--5fAPOLLO", IsNullable=false, Namespace="")] System.String I_IS_APOLLO, [RfcParameterAttribute(AbapName="I_IS_QUERY", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fIS_--5fQUERY", IsNullable=false, Namespace="")] System.String I_IS_QUERY, [RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] System.String I_OBJVERS, [RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_T_TREESTRUCTURE", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [RfcParameterAttribute(AbapName="E_T_WHERE_USED_INFO", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fWHERE_--5fUSED_--5fINFO", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_WHERE_USED_INFOTable E_T_WHERE_USED_INFO, [RfcParameterAttribute(AbapName="E_T_WHERE_USED_LIST", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fWHERE_--5fUSED_--5fLIST", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable E_T_WHERE_USED_LIST) {
            // The four imports come first, at 0 to 3, then the three tables at 4 to 6. The imports
            // are only sent and do not come back in the reply.
            object[] results = this.SAPInvoke("RSZ_X_WHERE_USED_LIST_GET", new object[] {
                        I_ELTUID,
                        I_IS_APOLLO,
                        I_IS_QUERY,
                        I_OBJVERS,
                        E_T_TREESTRUCTURE,
                        E_T_WHERE_USED_INFO,
                        E_T_WHERE_USED_LIST});
            // The reply holds one scalar export followed by the three tables. The tables therefore
            // start at index 1, although they sat at 4 to 6 in the array that was sent.
            E_SUBRC = ((System.Int32)(results[0]));
            // Each of the three tables has a distinct type, so an index slip here throws
            // InvalidCastException unless the slot is null.
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[1]));
            E_T_WHERE_USED_INFO = ((RSZ_X_WHERE_USED_INFOTable)(results[2]));
            E_T_WHERE_USED_LIST = ((RSZ_X_TREECONTENTTable)(results[3]));
        }

        /// <summary>
        /// Has the most parameters in this class: six character imports, two scalar exports and
        /// eight tables, all sixteen marked optional. Nothing here checks which imports are filled,
        /// so passing all of them empty or null still reaches the remote call.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_QUERY_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_QUERY_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_QUERY_GET", ResponseElementName="RSZ_X_QUERY_GET.Response")]
        public virtual void RSZ_X_QUERY_GET([RfcParameterAttribute(AbapName="I_CHECK_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fCHECK_--5fMODE", IsNullable=false, Namespace="")] System.String I_CHECK_MODE, [RfcParameterAttribute(AbapName="I_COMPID", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=30, Length2=60)] [XmlElementAttribute("I_--5fCOMPID", IsNullable=false, Namespace="")] System.String I_COMPID, [RfcParameterAttribute(AbapName="I_COMPUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=25, Length2=50)] [XmlElementAttribute("I_--5fCOMPUID", IsNullable=false, Namespace="")] System.String I_COMPUID, [RfcParameterAttribute(AbapName="I_GENUNIID", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=25, Length2=50)] [XmlElementAttribute("I_--5fGENUNIID", IsNullable=false, Namespace="")] System.String I_GENUNIID, [RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] System.String I_OBJVERS, [RfcParameterAttribute(AbapName="I_USE_XREF_BUFFER", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fUSE_--5fXREF_--5fBUFFER", IsNullable=false, Namespace="")] System.String I_USE_XREF_BUFFER, [RfcParameterAttribute(AbapName="E_COMPUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=25, Length2=50)] [XmlElementAttribute("E_--5fCOMPUID", IsNullable=false, Namespace="")] out System.String E_COMPUID, [RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_T_ATR", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fATR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_ATRTable E_T_ATR, [RfcParameterAttribute(AbapName="E_T_CEL", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fCEL", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_CELTable E_T_CEL, [RfcParameterAttribute(AbapName="E_T_CON", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fCON", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_CONTable E_T_CON, [RfcParameterAttribute(AbapName="E_T_DIM", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fDIM", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_DIMTable E_T_DIM, [RfcParameterAttribute(AbapName="E_T_FAC", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fFAC", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_FACTable E_T_FAC, [RfcParameterAttribute(AbapName="E_T_MAP", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fMAP", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_MAPTable E_T_MAP, [RfcParameterAttribute(AbapName="E_T_MEM", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fMEM", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_MEMTable E_T_MEM, [RfcParameterAttribute(AbapName="E_T_PRPTYS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fPRPTYS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_PROPERTIESTable E_T_PRPTYS) {
            // Sent array: the six imports at 0 to 5, then the eight tables at 6 to 13. The exports
            // E_COMPUID and E_SUBRC are not sent.
            object[] results = this.SAPInvoke("RSZ_X_QUERY_GET", new object[] {
                        I_CHECK_MODE,
                        I_COMPID,
                        I_COMPUID,
                        I_GENUNIID,
                        I_OBJVERS,
                        I_USE_XREF_BUFFER,
                        E_T_ATR,
                        E_T_CEL,
                        E_T_CON,
                        E_T_DIM,
                        E_T_FAC,
                        E_T_MAP,
                        E_T_MEM,
                        E_T_PRPTYS});
            // The two exports lead the reply, so each table sits four places earlier than in the
            // sent array; for example, E_T_ATR moves from 6 to 2 and E_T_PRPTYS from 13 to 9. A
            // null in this slot passes the string cast as null, unlike E_SUBRC below.
            E_COMPUID = ((System.String)(results[0]));
            // E_SUBRC is at index 1 here, not 0, because E_COMPUID is declared before it.
            E_SUBRC = ((System.Int32)(results[1]));
            E_T_ATR = ((RRX_ATRTable)(results[2]));
            E_T_CEL = ((RRX_CELTable)(results[3]));
            E_T_CON = ((RRX_CONTable)(results[4]));
            E_T_DIM = ((RRX_DIMTable)(results[5]));
            E_T_FAC = ((RRX_FACTable)(results[6]));
            // All eight table types differ, so these casts also check that the indices line up; a
            // shifted index throws instead of mixing tables.
            E_T_MAP = ((RSZX_MAPTable)(results[7]));
            E_T_MEM = ((RRX_MEMTable)(results[8]));
            E_T_PRPTYS = ((RRX_PROPERTIESTable)(results[9]));
        }

        /// <summary>
        /// Takes no imports. The only value sent is the E_T_OPERATOR table, which is marked not
        /// optional, and the reply carries E_SUBRC and that table.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_QUERY_DESIGNER_INIT")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_QUERY_DESIGNER_INIT", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_QUERY_DESIGNER_INIT", ResponseElementName="RSZ_X_QUERY_DESIGNER_INIT.Response")]
        public virtual void RSZ_X_QUERY_DESIGNER_INIT([RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_T_OPERATOR", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fOPERATOR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_OPERATORTable E_T_OPERATOR) {
            // Whatever reference the caller holds, including null, is placed in the one-element
            // array as is.
            object[] results = this.SAPInvoke("RSZ_X_QUERY_DESIGNER_INIT", new object[] {
                        E_T_OPERATOR});
            E_SUBRC = ((System.Int32)(results[0]));
            // The caller's E_T_OPERATOR is replaced by the table returned at index 1.
            E_T_OPERATOR = ((RSZ_X_OPERATORTable)(results[1]));
        }

        /// <summary>
        /// I_INFOCUBE, a 30-character field, is the only required input, and I_OBJVERS is optional.
        /// The reply carries seven exports, one of them the structure E_S_INFOPROV_CAPABILITIES,
        /// ahead of four optional tables.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_INFO_OBJECTS_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_INFO_OBJECTS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_INFO_OBJECTS_GET", ResponseElementName="RSZ_X_INFO_OBJECTS_GET.Response")]
        public virtual void RSZ_X_INFO_OBJECTS_GET([RfcParameterAttribute(AbapName="I_INFOCUBE", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=RFCINOUT.IMPORT, Length=30, Length2=60)] [XmlElementAttribute("I_--5fINFOCUBE", IsNullable=false, Namespace="")] System.String I_INFOCUBE, [RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.IMPORT, Length=1, Length2=2)] [XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] System.String I_OBJVERS, [RfcParameterAttribute(AbapName="E_CALCULATED_EXIST", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=1, Length2=2)] [XmlElementAttribute("E_--5fCALCULATED_--5fEXIST", IsNullable=false, Namespace="")] out System.String E_CALCULATED_EXIST, [RfcParameterAttribute(AbapName="E_RESTRICTED_EXIST", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=1, Length2=2)] [XmlElementAttribute("E_--5fRESTRICTED_--5fEXIST", IsNullable=false, Namespace="")] out System.String E_RESTRICTED_EXIST, [RfcParameterAttribute(AbapName="E_S_INFOPROV_CAPABILITIES", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.EXPORT)] [XmlElementAttribute("E_--5fS_--5fINFOPROV_--5fCAPABILITIES", IsNullable=false, Namespace="")] out RSZ_X_INFOPROV_CAPABILITIES E_S_INFOPROV_CAPABILITIES, [RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_TEMPLATES_EXIST", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=1, Length2=2)] [XmlElementAttribute("E_--5fTEMPLATES_--5fEXIST", IsNullable=false, Namespace="")] out System.String E_TEMPLATES_EXIST, [RfcParameterAttribute(AbapName="E_TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=60, Length2=120)] [XmlElementAttribute("E_--5fTXTLG", IsNullable=false, Namespace="")] out System.String E_TXTLG, [RfcParameterAttribute(AbapName="E_TXTSH", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.EXPORT, Length=20, Length2=40)] [XmlElementAttribute("E_--5fTXTSH", IsNullable=false, Namespace="")] out System.String E_TXTSH, [RfcParameterAttribute(AbapName="E_T_COB_PRO", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fCOB_--5fPRO", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_COBPROTable E_T_COB_PRO, [RfcParameterAttribute(AbapName="E_T_DIMET", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fDIMET", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_DIMETTable E_T_DIMET, [RfcParameterAttribute(AbapName="E_T_IOBJ_CMP", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fIOBJ_--5fCMP", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_IOBJ_CMPTable E_T_IOBJ_CMP, [RfcParameterAttribute(AbapName="E_T_IOBJ_HIE", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fIOBJ_--5fHIE", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_IOBJ_HIETable E_T_IOBJ_HIE) {
            // Only the two imports and the four tables are sent. The seven exports, the structure
            // included, appear only in the reply.
            object[] results = this.SAPInvoke("RSZ_X_INFO_OBJECTS_GET", new object[] {
                        I_INFOCUBE,
                        I_OBJVERS,
                        E_T_COB_PRO,
                        E_T_DIMET,
                        E_T_IOBJ_CMP,
                        E_T_IOBJ_HIE});
            // Exports fill indices 0 to 6 in signature order: E_CALCULATED_EXIST,
            // E_RESTRICTED_EXIST, the structure, E_SUBRC, E_TEMPLATES_EXIST, E_TXTLG, E_TXTSH.
            // E_SUBRC is at 3 here, not at 0 as in four of the six methods, so a cast copied from
            // another method would misread it.
            E_CALCULATED_EXIST = ((System.String)(results[0]));
            E_RESTRICTED_EXIST = ((System.String)(results[1]));
            // The structure comes back as a single object in its own slot, between the two flag
            // strings and E_SUBRC.
            E_S_INFOPROV_CAPABILITIES = ((RSZ_X_INFOPROV_CAPABILITIES)(results[2]));
            // Unboxing throws if this slot is null or holds a type other than Int32, as it does in
            // every method here.
            E_SUBRC = ((System.Int32)(results[3]));
            E_TEMPLATES_EXIST = ((System.String)(results[4]));
            // E_TXTLG is declared with Length 60 and Length2 120, and E_TXTSH with 20 and 40. This
            // keeps the twofold ratio that every character field in this class has, while the
            // 4-byte E_SUBRC has 4 and 4.
            E_TXTLG = ((System.String)(results[5]));
            E_TXTSH = ((System.String)(results[6]));
            // The four tables sit at 7 to 10, five places later than their positions 2 to 5 in the
            // sent array. Seven exports precede them in the reply, against only two imports in the
            // sent array.
            E_T_COB_PRO = ((RSZ_X_COBPROTable)(results[7]));
            E_T_DIMET = ((RSZ_X_DIMETTable)(results[8]));
            E_T_IOBJ_CMP = ((RSZ_X_IOBJ_CMPTable)(results[9]));
            // E_T_IOBJ_HIE is the last slot read, so the reply must hold at least eleven entries.
            E_T_IOBJ_HIE = ((RSZ_X_IOBJ_HIETable)(results[10]));
        }

        /// <summary>
        /// Takes one pair of parameter tables, the input I_T_PARAMS and the output E_T_PARAMS, both
        /// bidirectional and not optional, plus the E_SUBRC export. Like the variables call, it
        /// takes its inputs only through a table.
        /// </summary>
        [RfcMethodAttribute(AbapName="RSZ_X_HIERNODE_PROP_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_HIERNODE_PROP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_HIERNODE_PROP_GET", ResponseElementName="RSZ_X_HIERNODE_PROP_GET.Response")]
        public virtual void RSZ_X_HIERNODE_PROP_GET([RfcParameterAttribute(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction=RFCINOUT.EXPORT, Length=4, Length2=4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, [RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_HIER_PROP_GETTable E_T_PARAMS, [RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=RFCINOUT.BIDIRECTIONAL)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_HIER_PROP_GETTable I_T_PARAMS) {
            // E_T_PARAMS is sent before I_T_PARAMS because the array follows signature order, not
            // inputs first.
            object[] results = this.SAPInvoke("RSZ_X_HIERNODE_PROP_GET", new object[] {
                        E_T_PARAMS,
                        I_T_PARAMS});
            // E_SUBRC is at 0, followed by the two tables at 1 and 2 in the order they were sent.
            E_SUBRC = ((System.Int32)(results[0]));
            E_T_PARAMS = ((RSZX_EPAR_HIER_PROP_GETTable)(results[1]));
            // As in the variables call, the caller's I_T_PARAMS reference is overwritten with the
            // returned table.
            I_T_PARAMS = ((RSZX_IPAR_HIER_PROP_GETTable)(results[2]));
        }
    }
}

#pragma warning restore 1591
