/*
 * Wraps six remote function calls behind typed C# methods on an SAPClient subclass. Each method
 * makes exactly one SAPInvoke call, named by the same string as its RfcMethodAttribute. It passes
 * an object array holding only its IN and INOUT values, in declaration order, then unpacks the
 * returned object array by position into its out and ref parameters. In every method the OUT
 * scalars come first in the results and the tables follow. The methods keep no fields of their own
 * and do not call one another, so they can be called in any order.
 */
namespace dramevel.bi.et.Communication.RZX0 {
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    using SAP.Connector;
    
    
    public partial class BExGeneratedRZX0 : SAP.Connector.SAPClient {
        
        /// <summary>
        /// Fetches control settings and several text and tree tables for the language and text
        /// group given. Its two IN strings and five INOUT tables are sent, while its eleven OUT
        /// scalars exist only in the returned array. Each RfcParameter attribute records the ABAP
        /// name, direction, type and lengths of a parameter. Length2 is twice Length for the CHAR
        /// and NUM fields here and equal to it for the INT field E_SUBRC. The XmlElement and
        /// XmlArray names set the element names used by SOAP serialization, so they must stay
        /// exactly as written.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_CONTROL_TEXTS_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_CONTROL_TEXTS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_CONTROL_TEXTS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_CONTROL_TEXTS_GET.Response")]
        public virtual void RSZ_X_CONTROL_TEXTS_GET([System.Xml.Serialization.XmlElementAttribute("I_--5fLANGU", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_LANGU", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_LANGU, [System.Xml.Serialization.XmlElementAttribute("I_--5fTEXT_--5fGROUP", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_TEXT_GROUP", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=10, Length2=20)] string I_TEXT_GROUP, [System.Xml.Serialization.XmlElementAttribute("E_--5fFRONTEND_--5fMAJOR_--5fVERSION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_FRONTEND_MAJOR_VERSION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=2, Length2=4)] out string E_FRONTEND_MAJOR_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_--5fFRONTEND_--5fMINOR_--5fVERSION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_FRONTEND_MINOR_VERSION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=2, Length2=4)] out string E_FRONTEND_MINOR_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_--5fFRONTEND_--5fREVISION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_FRONTEND_REVISION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=4, Length2=8)] out string E_FRONTEND_REVISION, [System.Xml.Serialization.XmlElementAttribute("E_--5fMAX_--5fFRONTEND_--5fMAJOR_--5fVERSION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_MAX_FRONTEND_MAJOR_VERSION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=2, Length2=4)] out string E_MAX_FRONTEND_MAJOR_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_--5fMAX_--5fFRONTEND_--5fMINOR_--5fVERSION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_MAX_FRONTEND_MINOR_VERSION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=2, Length2=4)] out string E_MAX_FRONTEND_MINOR_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_--5fMAX_--5fFRONTEND_--5fREVISION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_MAX_FRONTEND_REVISION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Length=4, Length2=8)] out string E_MAX_FRONTEND_REVISION, [System.Xml.Serialization.XmlElementAttribute("E_--5fSERVER_--5fVERSION", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SERVER_VERSION", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=4, Length2=8)] out string E_SERVER_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_--5fSHOW_--5fFOLDERS", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SHOW_FOLDERS", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_SHOW_FOLDERS, [System.Xml.Serialization.XmlElementAttribute("E_--5fSHOW_--5fHISTORY", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SHOW_HISTORY", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_SHOW_HISTORY, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlElementAttribute("E_--5fURL_--5fPREFIX", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_URL_PREFIX", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=255, Length2=510)] out string E_URL_PREFIX, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fCONTROL_--5fTEXT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_CONTROL_TEXT", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_CONTROL_TEXTTable E_T_CONTROL_TEXT, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fOPERATOR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_OPERATOR", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_TREECONTENTTable E_T_OPERATOR, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_CTG_EPARAMSTable E_T_PARAMS, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_TREESTRUCTURE", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="I_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_CTG_IPARAMSTable I_T_PARAMS) {
            // Only IN and INOUT values go into the request, in declaration order: I_LANGU and
            // I_TEXT_GROUP, then the five tables. OUT parameters are left out because they hold no
            // value yet. C# still requires each of them to be assigned before the method returns,
            // which the lines below do.
            object[] results = this.SAPInvoke("RSZ_X_CONTROL_TEXTS_GET", new object[] {
                        I_LANGU,
                        I_TEXT_GROUP,
                        E_T_CONTROL_TEXT,
                        E_T_OPERATOR,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // Results are read by position. Indices 0 to 10 are the eleven OUT scalars in
            // declaration order, and 11 to 15 are the five tables in the order they were sent, 16
            // entries in all. Adding or reordering a parameter shifts every later index, so the
            // signature, the request array and these indices must change together.
            E_FRONTEND_MAJOR_VERSION = ((string)(results[0]));
            E_FRONTEND_MINOR_VERSION = ((string)(results[1]));
            E_FRONTEND_REVISION = ((string)(results[2]));
            E_MAX_FRONTEND_MAJOR_VERSION = ((string)(results[3]));
            E_MAX_FRONTEND_MINOR_VERSION = ((string)(results[4]));
            E_MAX_FRONTEND_REVISION = ((string)(results[5]));
            E_SERVER_VERSION = ((string)(results[6]));
            E_SHOW_FOLDERS = ((string)(results[7]));
            E_SHOW_HISTORY = ((string)(results[8]));
            // E_SUBRC is the only int output here. Its cast unboxes, so it throws if entry 9 is
            // null or not a boxed int, whereas the string casts above simply yield null for a null
            // entry.
            E_SUBRC = ((int)(results[9]));
            E_URL_PREFIX = ((string)(results[10]));
            // The ref tables are overwritten with the returned entries, so after the call the
            // caller's variables hold whatever the results array contained for each table, not
            // necessarily the objects passed in.
            E_T_CONTROL_TEXT = ((RSZ_X_CONTROL_TEXTTable)(results[11]));
            E_T_OPERATOR = ((RSZ_X_TREECONTENTTable)(results[12]));
            E_T_PARAMS = ((RSZ_X_CTG_EPARAMSTable)(results[13]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[14]));
            // I_T_PARAMS is declared INOUT despite its input-style prefix. It is therefore sent in
            // the request and replaced from the results like the output tables, at the last index,
            // 15.
            I_T_PARAMS = ((RSZ_X_CTG_IPARAMSTable)(results[15]));
        }
        
        /// <summary>
        /// Fetches rows into E_T_GEO_COORD. It has no scalar inputs: everything it sends is in its
        /// three INOUT tables, none of which carries Optional=true here. Its only scalar output is
        /// E_SUBRC, so the results hold four entries, one int and three tables.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_GEO_COORDS_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_GEO_COORDS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_GEO_COORDS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_GEO_COORDS_GET.Response")]
        public virtual void RSZ_X_GEO_COORDS_GET([System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fGEO_--5fCOORD", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_GEO_COORD", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_GEO_COORDTable E_T_GEO_COORD, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_EPAR_GEO_COORD_GETTable E_T_PARAMS, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="I_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_IPAR_GEO_COORD_GETTable I_T_PARAMS) {
            // The three tables are sent in declaration order. E_SUBRC is absent because it is OUT
            // only and has no value to send.
            object[] results = this.SAPInvoke("RSZ_X_GEO_COORDS_GET", new object[] {
                        E_T_GEO_COORD,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Entry 0 is E_SUBRC and entries 1 to 3 are the tables, in the order they were sent.
            // This follows the same layout as every other method here: scalar outputs first, then
            // tables.
            E_SUBRC = ((int)(results[0]));
            E_T_GEO_COORD = ((RSZX_GEO_COORDTable)(results[1]));
            E_T_PARAMS = ((RSZX_EPAR_GEO_COORD_GETTable)(results[2]));
            I_T_PARAMS = ((RSZX_IPAR_GEO_COORD_GETTable)(results[3]));
        }
        
        /// <summary>
        /// This method has the same shape as the coordinate call. It sends three INOUT tables and
        /// reads back E_SUBRC plus the same three tables, four results in all. Only the function
        /// name and the table types differ, so the index layout below is identical.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_HIERLEVEL_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_HIERLEVEL_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_HIERLEVEL_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_HIERLEVEL_GET.Response")]
        public virtual void RSZ_X_HIERLEVEL_GET([System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fHVALUES", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_HVALUES", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_HVALUESTable E_T_HVALUES, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_EPAR_HLVL_GETTable E_T_PARAMS, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="I_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_IPAR_HLVL_GETTable I_T_PARAMS) {
            // The table order in this array must match the signature's table order, since the
            // results below are read back in that same sequence, shifted by one for E_SUBRC.
            object[] results = this.SAPInvoke("RSZ_X_HIERLEVEL_GET", new object[] {
                        E_T_HVALUES,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Index 0 holds the int return code and the tables follow at 1 to 3. A null or non-int
            // entry at 0 makes the unboxing cast throw before any table is assigned.
            E_SUBRC = ((int)(results[0]));
            E_T_HVALUES = ((RSZX_HVALUESTable)(results[1]));
            E_T_PARAMS = ((RSZX_EPAR_HLVL_GETTable)(results[2]));
            I_T_PARAMS = ((RSZX_IPAR_HLVL_GETTable)(results[3]));
        }
        
        /// <summary>
        /// Fetches attribute and hierarchy tables together with E_T_PARAMS, using the inputs
        /// carried in I_T_PARAMS. It has four INOUT tables and the scalar E_SUBRC, so the returned
        /// array has five entries.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_INFO4SELECTOR_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_INFO4SELECTOR_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_INFO4SELECTOR_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_INFO4SELECTOR_GET.Response")]
        public virtual void RSZ_X_INFO4SELECTOR_GET([System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fATTRIBUTES", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_ATTRIBUTES", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_ATTRIBUTETable E_T_ATTRIBUTES, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fHIERARCHIES", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_HIERARCHIES", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_HIERARCHYTable E_T_HIERARCHIES, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_EPAR_I4SEL_GETTable E_T_PARAMS, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="I_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZX_IPAR_I4SEL_GETTable I_T_PARAMS) {
            // All four tables are sent, including the result lists E_T_ATTRIBUTES and
            // E_T_HIERARCHIES, because INOUT tables travel in both directions. The caller must
            // therefore pass a value for each ref argument, even one used only for output.
            object[] results = this.SAPInvoke("RSZ_X_INFO4SELECTOR_GET", new object[] {
                        E_T_ATTRIBUTES,
                        E_T_HIERARCHIES,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // The layout traces as follows: results[0] is E_SUBRC, attributes are at 1,
            // hierarchies at 2, E_T_PARAMS at 3 and I_T_PARAMS at 4. This matches the request
            // order shifted by one.
            E_SUBRC = ((int)(results[0]));
            E_T_ATTRIBUTES = ((RSZX_ATTRIBUTETable)(results[1]));
            E_T_HIERARCHIES = ((RSZX_HIERARCHYTable)(results[2]));
            E_T_PARAMS = ((RSZX_EPAR_I4SEL_GETTable)(results[3]));
            I_T_PARAMS = ((RSZX_IPAR_I4SEL_GETTable)(results[4]));
        }
        
        /// <summary>
        /// Fetches rows into E_T_INFOCUBE_F4 plus a tree-structure table. E_T_INFOCUBE_F4 uses
        /// RSZ_X_TREECONTENTTable, the same table type as E_T_OPERATOR in the control-texts call.
        /// It is the only table here without Optional=true, while E_T_PARAMS, E_T_TREESTRUCTURE and
        /// I_T_PARAMS are all marked optional.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_INFOCUBES_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_INFOCUBES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_INFOCUBES_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_INFOCUBES_GET.Response")]
        public virtual void RSZ_X_INFOCUBES_GET([System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fINFOCUBE_--5fF4", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_INFOCUBE_F4", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZ_X_TREECONTENTTable E_T_INFOCUBE_F4, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZX_EPAR_IC_LIST_GETTable E_T_PARAMS, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_TREESTRUCTURE", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="I_T_PARAMS", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZX_IPAR_IC_LIST_GETTable I_T_PARAMS) {
            // Four tables are sent in declaration order, and there are no scalar inputs.
            object[] results = this.SAPInvoke("RSZ_X_INFOCUBES_GET", new object[] {
                        E_T_INFOCUBE_F4,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // Tables come back at indices 1 to 4, after E_SUBRC at 0, and each is cast to its
            // declared type. A mismatched entry throws InvalidCastException, leaving the later
            // outputs unassigned because the exception ends the method.
            E_SUBRC = ((int)(results[0]));
            E_T_INFOCUBE_F4 = ((RSZ_X_TREECONTENTTable)(results[1]));
            E_T_PARAMS = ((RSZX_EPAR_IC_LIST_GETTable)(results[2]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[3]));
            I_T_PARAMS = ((RSZX_IPAR_IC_LIST_GETTable)(results[4]));
        }
        
        /// <summary>
        /// Fetches a member list for the object named in I_IOBJNM. I_IOBJNM is the only parameter
        /// anywhere in these methods marked Optional=false. I_DATETO is declared as an RFC DATE of
        /// length 8 but is passed as a plain string with no conversion in this method. I_LIMIT is
        /// an int, so unlike the optional string inputs it can never be null, and some number is
        /// always sent.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_MEMBERS_GET")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MEMBERS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MEMBERS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MEMBERS_GET.Response")]
        public virtual void RSZ_X_MEMBERS_GET([System.Xml.Serialization.XmlElementAttribute("I_--5fDATETO", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_DATETO", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_DATE, Optional=true, Length=8, Length2=16)] string I_DATETO, [System.Xml.Serialization.XmlElementAttribute("I_--5fGIVE_--5fALL", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_GIVE_ALL", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_GIVE_ALL, [System.Xml.Serialization.XmlElementAttribute("I_--5fINFOCUBE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_INFOCUBE", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_INFOCUBE, [System.Xml.Serialization.XmlElementAttribute("I_--5fIOBJNM", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_IOBJNM", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)] string I_IOBJNM, [System.Xml.Serialization.XmlElementAttribute("I_--5fIOBJTP", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_IOBJTP", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=3, Length2=6)] string I_IOBJTP, [System.Xml.Serialization.XmlElementAttribute("I_--5fLIMIT", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_LIMIT", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] int I_LIMIT, [System.Xml.Serialization.XmlElementAttribute("I_--5fMEMBER_--5fEXT", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_MEMBER_EXT", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=70, Length2=140)] string I_MEMBER_EXT, [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="I_OBJVERS", Direction=SAP.Connector.RFCINOUT.@IN, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_OBJVERS, [System.Xml.Serialization.XmlElementAttribute("E_--5fMORE_--5fMEMBERS_--5fEXIST", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_MORE_MEMBERS_EXIST", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MORE_MEMBERS_EXIST, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameter(AbapName="E_SUBRC", Direction=SAP.Connector.RFCINOUT.@OUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fDEP", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="C_T_DEP", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSRDEPTable C_T_DEP, [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fMEMBER_--5fLIST", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameter(AbapName="E_T_MEMBER_LIST", Direction=SAP.Connector.RFCINOUT.@INOUT, RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB)] ref RSZ_X_MEMBER_LISTTable E_T_MEMBER_LIST) {
            // The request holds the eight IN scalars in declaration order, followed by the two
            // INOUT tables C_T_DEP and E_T_MEMBER_LIST, ten values in all. Note that the request
            // order differs from the results order below.
            object[] results = this.SAPInvoke("RSZ_X_MEMBERS_GET", new object[] {
                        I_DATETO,
                        I_GIVE_ALL,
                        I_INFOCUBE,
                        I_IOBJNM,
                        I_IOBJTP,
                        I_LIMIT,
                        I_MEMBER_EXT,
                        I_OBJVERS,
                        C_T_DEP,
                        E_T_MEMBER_LIST});
            // Results begin with the two OUT scalars, E_MORE_MEMBERS_EXIST at 0 and E_SUBRC at 1,
            // followed by the tables at 2 and 3. None of the eight inputs appear in the results,
            // so they are unchanged after the call.
            E_MORE_MEMBERS_EXIST = ((string)(results[0]));
            // As in the other methods, this cast unboxes and throws if entry 1 is null or not a
            // boxed int.
            E_SUBRC = ((int)(results[1]));
            // C_T_DEP is both sent and returned, so the caller's variable is replaced with the
            // entry at index 2. E_T_MEMBER_LIST is replaced with the entry at index 3.
            C_T_DEP = ((RSRDEPTable)(results[2]));
            E_T_MEMBER_LIST = ((RSZ_X_MEMBER_LISTTable)(results[3]));
        }
    }
}
