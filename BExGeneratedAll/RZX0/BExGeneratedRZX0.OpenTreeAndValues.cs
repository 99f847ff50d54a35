/*
 * Wraps five remote function calls through the SAP connector client base class, one public virtual
 * method per function, with the function's name given in both its RfcMethodAttribute and its
 * SoapDocumentMethodAttribute. Each method takes the same path: it packs its importing scalars and
 * then all its table parameters, in declaration order, into an object array, and passes that array
 * with the function name to SAPInvoke. It then unpacks the returned array by position. The
 * returned array holds the exporting scalars first, with E_SUBRC at index 0, followed by every
 * table in the order it was sent, so a table's index can differ between request and response.
 * Table parameters are ref and are overwritten with what comes back, while out scalars come only
 * from the result.
 */
namespace dramevel.bi.et.Communication.RZX0
{
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    using System.Web.Services;

	using SAP.Connector;

    public partial class BExGeneratedRZX0 : SAP.Connector.SAPClient
    {
        /// <summary>
        /// The RfcParameterAttribute values give each remote parameter's AbapName, type, direction
        /// and whether it is optional. Here only E_T_PARAMS, E_T_TREESTRUCTURE and I_T_PARAMS are
        /// required. All seven tables are INOUT, so the E_ prefixed ones are sent as well as
        /// received, and each XmlArrayAttribute names its items "item".
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName = "RSZ_X_OPEN_TREE_GET")]
        [SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_OPEN_TREE_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_OPEN_TREE_GET", ResponseElementName="RSZ_X_OPEN_TREE_GET.Response")]
        public virtual void RSZ_X_OPEN_TREE_GET([SAP.Connector.RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = SAP.Connector.RFCTYPE.INT, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 4, Length2 = 4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ALERTS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fALERTS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable C_T_ALERTS, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_NODES_TREE", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fNODES_--5fTREE", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSBB_NODES_TREETable C_T_NODES_TREE, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_RRI", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fRRI", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_RRI_TREECONTENTTable C_T_RRI, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_TREECONTENT", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fTREECONTENT", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable C_T_TREECONTENT, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_OPEN_TREE_GETTable E_T_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_TREESTRUCTURE", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_OPEN_TREE_GETTable I_T_PARAMS) {
            // Only tables go into the request, since this function has no importing scalars, and
            // the out E_SUBRC is not sent. The seven entries follow parameter order, and the
            // result casts below depend on that order.
            object[] results = this.SAPInvoke("RSZ_X_OPEN_TREE_GET", new object[] {
                        C_T_ALERTS,
                        C_T_NODES_TREE,
                        C_T_RRI,
                        C_T_TREECONTENT,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // results[0] is the exporting return code, and the unboxing cast throws unless that
            // slot holds a boxed int. If SAPInvoke throws, none of these assignments run and the
            // ref tables keep the values the caller passed.
            E_SUBRC = ((int)(results[0]));
            // Each table comes back one slot later than it was sent, because E_SUBRC takes slot 0.
            // For example, C_T_ALERTS goes out at index 0 and is read from results[1], and
            // I_T_PARAMS goes out at index 6 and is read from results[7].
            C_T_ALERTS = ((RSZ_X_TREECONTENTTable)(results[1]));
            C_T_NODES_TREE = ((RSBB_NODES_TREETable)(results[2]));
            C_T_RRI = ((RSZX_RRI_TREECONTENTTable)(results[3]));
            // C_T_TREECONTENT has the same RSZ_X_TREECONTENTTable type as C_T_ALERTS. Swapping
            // their indexes would therefore still cast without error and would silently exchange
            // the two tables.
            C_T_TREECONTENT = ((RSZ_X_TREECONTENTTable)(results[4]));
            E_T_PARAMS = ((RSZX_EPAR_OPEN_TREE_GETTable)(results[5]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[6]));
            I_T_PARAMS = ((RSZX_IPAR_OPEN_TREE_GETTable)(results[7]));
        }
        
        /// <summary>
        /// Every table of this function is declared non-optional, and I_COMPUID is the only
        /// required scalar import. I_EXECUTABLE and I_OBJVERS are optional one-character imports.
        /// Character parameters declare Length2 as twice Length, for example 25 and 25+25 for
        /// I_COMPUID, and new parameters keep the same pattern.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName = "RSZ_X_QUERY_CHECK")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_QUERY_CHECK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_QUERY_CHECK", ResponseElementName="RSZ_X_QUERY_CHECK.Response")]
        public virtual void RSZ_X_QUERY_CHECK([SAP.Connector.RfcParameterAttribute(AbapName = "I_COMPUID", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = false, Direction = SAP.Connector.RFCINOUT.IMPORT, Length = 25, Length2 = 25+25)] [XmlElementAttribute("I_--5fCOMPUID", IsNullable=false, Namespace="")] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName = "I_EXECUTABLE", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = true, Direction = SAP.Connector.RFCINOUT.IMPORT, Length = 1, Length2 = 1+1)] [XmlElementAttribute("I_--5fEXECUTABLE", IsNullable=false, Namespace="")] string I_EXECUTABLE, [SAP.Connector.RfcParameterAttribute(AbapName = "I_OBJVERS", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = true, Direction = SAP.Connector.RFCINOUT.IMPORT, Length = 1, Length2 = 1+1)] [XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = SAP.Connector.RFCTYPE.INT, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 4, Length2 = 4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_CALC", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fCALC", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_CALCTable C_T_CALC, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_CELL", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fCELL", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_CELTable C_T_CELL, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_COMPDIR", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fCOMPDIR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_COMPIC", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fCOMPIC", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_COMPICTable C_T_COMPIC, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ELTATTR", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fELTATTR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ELTDIR", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fELTDIR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ELTPRIO", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fELTPRIO", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ELTPROP", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fELTPROP", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_ELTXREF", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fELTXREF", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_RANGE", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fRANGE", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_RANGETable C_T_RANGE, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_SELECT", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fSELECT", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_SELECTTable C_T_SELECT, [SAP.Connector.RfcParameterAttribute(AbapName = "C_T_VAR", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("C_--5fT_--5fVAR", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_VARTable C_T_VAR) {
            // The request carries the three imports first and then the twelve tables, fifteen
            // entries in all. E_SUBRC is not sent.
            object[] results = this.SAPInvoke("RSZ_X_QUERY_CHECK", new object[] {
                        I_COMPUID,
                        I_EXECUTABLE,
                        I_OBJVERS,
                        C_T_CALC,
                        C_T_CELL,
                        C_T_COMPDIR,
                        C_T_COMPIC,
                        C_T_ELTATTR,
                        C_T_ELTDIR,
                        C_T_ELTPRIO,
                        C_T_ELTPROP,
                        C_T_ELTXREF,
                        C_T_RANGE,
                        C_T_SELECT,
                        C_T_VAR});
            // The response leaves out the imports and starts with E_SUBRC, so each table's result
            // index is its request index minus two. For example, C_T_CALC goes out at index 3 and
            // returns at results[1], and C_T_VAR goes out at index 14 and returns at results[12].
            E_SUBRC = ((int)(results[0]));
            C_T_CALC = ((RSZ_X_CALCTable)(results[1]));
            C_T_CELL = ((RSZ_X_CELTable)(results[2]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[3]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[4]));
            // The element tables from C_T_ELTATTR to C_T_ELTXREF each have their own type, so a
            // wrong index here fails at the cast with an InvalidCastException instead of passing
            // unnoticed.
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[5]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[6]));
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[7]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[8]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[9]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[10]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[11]));
            C_T_VAR = ((RSZ_X_VARTable)(results[12]));
        }
        
        /// <summary>
        /// The signature is three required INOUT tables plus the optional E_SUBRC export, with no
        /// scalar imports.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName = "RSZ_X_SHAPEFILES_DOWNLOAD")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_SHAPEFILES_DOWNLOAD", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_SHAPEFILES_DOWNLOAD", ResponseElementName="RSZ_X_SHAPEFILES_DOWNLOAD.Response")]
        public virtual void RSZ_X_SHAPEFILES_DOWNLOAD([SAP.Connector.RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = SAP.Connector.RFCTYPE.INT, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 4, Length2 = 4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_SHAPE_DOWNLOADTable E_T_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_SHAPEFILE_LIST", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fSHAPEFILE_--5fLIST", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_SHAPEFILE_LISTTable E_T_SHAPEFILE_LIST, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_SHAPE_DOWNLOADTable I_T_PARAMS) {
            // As in RSZ_X_OPEN_TREE_GET, only tables are sent: three entries in parameter order.
            object[] results = this.SAPInvoke("RSZ_X_SHAPEFILES_DOWNLOAD", new object[] {
                        E_T_PARAMS,
                        E_T_SHAPEFILE_LIST,
                        I_T_PARAMS});
            // With E_SUBRC at results[0], the three tables shift up by one. E_T_PARAMS is sent at
            // index 0 and read from results[1], and I_T_PARAMS is sent at index 2 and read from
            // results[3].
            E_SUBRC = ((int)(results[0]));
            E_T_PARAMS = ((RSZX_EPAR_SHAPE_DOWNLOADTable)(results[1]));
            E_T_SHAPEFILE_LIST = ((RSZX_SHAPEFILE_LISTTable)(results[2]));
            I_T_PARAMS = ((RSZX_IPAR_SHAPE_DOWNLOADTable)(results[3]));
        }
        
        /// <summary>
        /// This is the only method in the class with a second exporting scalar, E_TXTLG, a
        /// 60-character text. I_IOBJNM is a required 30-character import and I_OBJVERS an optional
        /// one-character import. The attributes are listed in the opposite order to the other
        /// methods, which has no effect because C# does not order attributes.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_SINGLE_INFO_OBJECT_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_SINGLE_INFO_OBJECT_GET", ResponseElementName="RSZ_X_SINGLE_INFO_OBJECT_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RSZ_X_SINGLE_INFO_OBJECT_GET")]
        public virtual void RSZ_X_SINGLE_INFO_OBJECT_GET([SAP.Connector.RfcParameterAttribute(AbapName = "I_IOBJNM", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = false, Direction = SAP.Connector.RFCINOUT.IMPORT, Length = 30, Length2 = 30+30)] [XmlElementAttribute("I_--5fIOBJNM", IsNullable=false, Namespace="")] string I_IOBJNM, [SAP.Connector.RfcParameterAttribute(AbapName = "I_OBJVERS", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = true, Direction = SAP.Connector.RFCINOUT.IMPORT, Length = 1, Length2 = 1+1)] [XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = SAP.Connector.RFCTYPE.INT, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 4, Length2 = 4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName = "E_TXTLG", RfcType = SAP.Connector.RFCTYPE.CHAR, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 60, Length2 = 60+60)] [XmlElementAttribute("E_--5fTXTLG", IsNullable=false, Namespace="")] out string E_TXTLG, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_COB_PRO", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fCOB_--5fPRO", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_COBPROTable E_T_COB_PRO, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_IOBJ_CMP", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fIOBJ_--5fCMP", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_IOBJ_CMPTable E_T_IOBJ_CMP, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_INFO_OBJECT", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fINFO_--5fOBJECT", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_INFO_OBJECTTable I_T_INFO_OBJECT) {
            // Two imports and then three tables are sent, and neither out scalar is included.
            object[] results = this.SAPInvoke("RSZ_X_SINGLE_INFO_OBJECT_GET", new object[] {
                        I_IOBJNM,
                        I_OBJVERS,
                        E_T_COB_PRO,
                        E_T_IOBJ_CMP,
                        I_T_INFO_OBJECT});
            // The exports fill the first two result slots in declaration order, E_SUBRC and then
            // E_TXTLG, so the tables start at index 2. This matches their request indexes because
            // the two imports also came first. For example, E_T_COB_PRO is at index 2 in both
            // arrays.
            E_SUBRC = ((int)(results[0]));
            // A cast to string accepts null, so a null slot gives a null E_TXTLG rather than an
            // exception. Any value that is not a string throws.
            E_TXTLG = ((string)(results[1]));
            E_T_COB_PRO = ((RSZ_X_COBPROTable)(results[2]));
            E_T_IOBJ_CMP = ((RSZ_X_IOBJ_CMPTable)(results[3]));
            I_T_INFO_OBJECT = ((RSZX_INFO_OBJECTTable)(results[4]));
        }
        
        /// <summary>
        /// E_T_ATRVALUES, I_T_ATTRINM and I_T_SELOPT are optional tables, while E_T_PARAMS,
        /// E_T_VALUES and I_T_PARAMS are required. All six are INOUT and travel in both directions.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName = "RSZ_X_VALUES_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_VALUES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_VALUES_GET", ResponseElementName="RSZ_X_VALUES_GET.Response")]
        public virtual void RSZ_X_VALUES_GET([SAP.Connector.RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = SAP.Connector.RFCTYPE.INT, Optional = true, Direction = SAP.Connector.RFCINOUT.EXPORT, Length = 4, Length2 = 4)] [XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_ATRVALUES", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fATRVALUES", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_VALUESTable E_T_ATRVALUES, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_VAL_GETTable E_T_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName = "E_T_VALUES", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("E_--5fT_--5fVALUES", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_CHAVLKEYTEXTTable E_T_VALUES, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_ATTRINM", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fATTRINM", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_ATTRINMTable I_T_ATTRINM, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_PARAMS", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = false, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_VAL_GETTable I_T_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName = "I_T_SELOPT", RfcType = SAP.Connector.RFCTYPE.TABLE, Optional = true, Direction = SAP.Connector.RFCINOUT.INOUT)] [XmlArrayAttribute("I_--5fT_--5fSELOPT", IsNullable=false, Namespace="")] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_SELOPTTable I_T_SELOPT) {
            // Six tables are sent in parameter order with no scalar imports, so each one is read
            // back one slot later.
            object[] results = this.SAPInvoke("RSZ_X_VALUES_GET", new object[] {
                        E_T_ATRVALUES,
                        E_T_PARAMS,
                        E_T_VALUES,
                        I_T_ATTRINM,
                        I_T_PARAMS,
                        I_T_SELOPT});
            // E_SUBRC at results[0] pushes each table up by one. For example, E_T_VALUES is sent
            // at index 2 and read from results[3], and I_T_SELOPT is sent at index 5 and read from
            // results[6].
            E_SUBRC = ((int)(results[0]));
            E_T_ATRVALUES = ((RSZX_VALUESTable)(results[1]));
            E_T_PARAMS = ((RSZX_EPAR_VAL_GETTable)(results[2]));
            E_T_VALUES = ((RSZX_CHAVLKEYTEXTTable)(results[3]));
            I_T_ATTRINM = ((RSZX_ATTRINMTable)(results[4]));
            I_T_PARAMS = ((RSZX_IPAR_VAL_GETTable)(results[5]));
            I_T_SELOPT = ((RSZX_SELOPTTable)(results[6]));
        }
    }
    
    
}
