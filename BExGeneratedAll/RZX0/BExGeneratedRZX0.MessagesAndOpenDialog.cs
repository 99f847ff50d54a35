/*
 * Wraps seven remote function calls as typed methods on one client class. Each method packs its
 * inputs and tables into an object array in declaration order, leaving out the return code, and
 * passes that array with the function's name to SAPInvoke. It then unpacks the returned array into
 * its out and ref parameters: the integer return code at index 0, then every table in the order it
 * was sent. Input-only scalars are sent but never read back. The methods share no state beyond the
 * client instance, and nothing here enforces an order of calls, although the tree tables that
 * RSZ_X_OPEN_FIND returns have the same types that RSZ_X_OPEN_DELETE and RSZ_X_OPEN_PROP_TXT_GET
 * accept.
 */
namespace dramevel.bi.et.Communication.RZX0 {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using SAP.Connector;

    public partial class BExGeneratedRZX0 : SAPClient {
        
        /// <summary>
        /// Sends I_LAST_N_CALLS and the message table, and receives the return code and the message
        /// table. I_LAST_N_CALLS is declared as a NUM field of Length 4 but typed as a string, so
        /// the caller supplies its digits as text; it is marked optional. E_T_MESG is required and
        /// declared INOUT, so whatever the caller's variable holds is sent and then replaced by the
        /// returned table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MESSAGES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MESSAGES_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MESSAGES_GET.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_MESSAGES_GET")]
        public virtual void RSZ_X_MESSAGES_GET(
            [RfcParameter(AbapName="I_LAST_N_CALLS", RfcType=RFCTYPE.RFCTYPE_NUM, Direction=RFCINOUT.IN, Optional=true, Length=4, Length2=8), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fLAST_--5fN_--5fCALLS", IsNullable=false, Namespace="")] string I_LAST_N_CALLS, 
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_MESG", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fMESG", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RRX_MESGTable E_T_MESG) {
            // Entries follow the declaration order of the non-out parameters, and the unpacking
            // below depends on that order, so moving one entry without moving the matching results
            // index hands a value to the wrong parameter.
            object[] results = this.SAPInvoke("RSZ_X_MESSAGES_GET", new object[] {
                        I_LAST_N_CALLS,
                        E_T_MESG});
            // The return code comes first in the reply. Unboxing with (int) throws
            // NullReferenceException if this slot is null and InvalidCastException if it holds
            // another boxed type, so a missing code surfaces as an exception rather than as zero.
            E_SUBRC = ((int)(results[0]));
            // The input-only I_LAST_N_CALLS has no slot in the reply, so the table sent second
            // comes back at index 1. If this cast fails, E_SUBRC has already been written through
            // the out reference but the table variable keeps its old value.
            E_T_MESG = ((RRX_MESGTable)(results[1]));
        }
        
        /// <summary>
        /// Sends a message class (CHAR, Length 20), a message number (CHAR, Length 3), up to four
        /// optional variable texts (CHAR, Length 60 each) and the HTML table; only class and number
        /// are required. For each character field Length2 is twice Length (20/40, 3/6, 60/120),
        /// while the INT return code uses 4 for both. The reply fills the return code and the HTML
        /// line table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MESSAGE_HELP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MESSAGE_HELP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MESSAGE_HELP_GET.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_MESSAGE_HELP_GET")]
        public virtual void RSZ_X_MESSAGE_HELP_GET(
            [RfcParameter(AbapName="I_MSG_CLASS", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=false, Length=20, Length2=40), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fCLASS", IsNullable=false, Namespace="")] string I_MSG_CLASS, 
            [RfcParameter(AbapName="I_MSG_NUMBER", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=false, Length=3, Length2=6), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fNUMBER", IsNullable=false, Namespace="")] string I_MSG_NUMBER, 
            [RfcParameter(AbapName="I_MSG_VAR_1", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=true, Length=60, Length2=120), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fVAR_--5f1", IsNullable=false, Namespace="")] string I_MSG_VAR_1, 
            [RfcParameter(AbapName="I_MSG_VAR_2", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=true, Length=60, Length2=120), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fVAR_--5f2", IsNullable=false, Namespace="")] string I_MSG_VAR_2, 
            [RfcParameter(AbapName="I_MSG_VAR_3", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=true, Length=60, Length2=120), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fVAR_--5f3", IsNullable=false, Namespace="")] string I_MSG_VAR_3, 
            [RfcParameter(AbapName="I_MSG_VAR_4", RfcType=RFCTYPE.RFCTYPE_CHAR, Direction=RFCINOUT.IN, Optional=true, Length=60, Length2=120), 
             System.Xml.Serialization.XmlElementAttribute("I_--5fMSG_--5fVAR_--5f4", IsNullable=false, Namespace="")] string I_MSG_VAR_4, 
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_HTML", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fHTML", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref HTMLLINETable E_T_HTML) {
            // Seven values go out but only two come back: the six input-only strings are not
            // returned. For example, I_MSG_VAR_4 sits at index 5 here and has no slot in results,
            // while E_T_HTML at index 6 here is read from results[1].
            object[] results = this.SAPInvoke("RSZ_X_MESSAGE_HELP_GET", new object[] {
                        I_MSG_CLASS,
                        I_MSG_NUMBER,
                        I_MSG_VAR_1,
                        I_MSG_VAR_2,
                        I_MSG_VAR_3,
                        I_MSG_VAR_4,
                        E_T_HTML});
            // As in every method of this class, index 0 of the reply is read as the integer return
            // code before any table is unpacked.
            E_SUBRC = ((int)(results[0]));
            // E_T_HTML is optional yet declared INOUT, so a table the caller already holds is sent
            // along and the variable is then reassigned to what the reply carries.
            E_T_HTML = ((HTMLLINETable)(results[1]));
        }
        
        /// <summary>
        /// Exchanges four required INOUT tables (C_T_DEP, C_T_MEMBERS, E_T_PARAMS, I_T_PARAMS) and
        /// receives the return code. Despite the C_, E_ and I_ prefixes, every table is both sent
        /// and replaced on return, so the names do not tell which way data moves; E_SUBRC is the
        /// only value that is purely returned. The signature lists E_SUBRC first, but it is not
        /// part of the request.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MULTI_MEMBER_TEXT_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MULTI_MEMBER_TEXT_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MULTI_MEMBER_TEXT_GET.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_MULTI_MEMBER_TEXT_GET")]
        public virtual void RSZ_X_MULTI_MEMBER_TEXT_GET(
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="C_T_DEP", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fDEP", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSRDEPTable C_T_DEP, 
            [RfcParameter(AbapName="C_T_MEMBERS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fMEMBERS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_MEMBERTable C_T_MEMBERS, 
            [RfcParameter(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_MMTEXT_GETTable E_T_PARAMS, 
            [RfcParameter(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_MMTEXT_GETTable I_T_PARAMS) {
            // Four tables go out in declaration order, and each comes back one position later
            // because the return code takes index 0: C_T_DEP at index 0 here is read from
            // results[1], and I_T_PARAMS at index 3 here is read from results[4].
            object[] results = this.SAPInvoke("RSZ_X_MULTI_MEMBER_TEXT_GET", new object[] {
                        C_T_DEP,
                        C_T_MEMBERS,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // The return code is set first, so the out parameter is assigned even if a later table
            // cast throws.
            E_SUBRC = ((int)(results[0]));
            C_T_DEP = ((RSRDEPTable)(results[1]));
            // The member table variable is reassigned to the object returned in the reply; code
            // holding the old reference does not see this new value through it.
            C_T_MEMBERS = ((RSZX_MEMBERTable)(results[2]));
            E_T_PARAMS = ((RSZX_EPAR_MMTEXT_GETTable)(results[3]));
            // Even I_T_PARAMS, named like an input, is overwritten from the reply, so a caller who
            // wants its original contents afterwards must keep its own reference before the call.
            I_T_PARAMS = ((RSZX_IPAR_MMTEXT_GETTable)(results[4]));
        }
        
        /// <summary>
        /// Sends one required parameter table each way and receives the return code. The method
        /// itself produces no identifier; whatever the reply carries in E_T_PARAMS is what the
        /// caller gets.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_NEW_UID_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_NEW_UID_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_NEW_UID_GET.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_NEW_UID_GET")]
        public virtual void RSZ_X_NEW_UID_GET(
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_UID_GETTable E_T_PARAMS, 
            [RfcParameter(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_UID_GETTable I_T_PARAMS) {
            // Two tables go out, and the reply holds three entries: the return code, then
            // E_T_PARAMS, then I_T_PARAMS.
            object[] results = this.SAPInvoke("RSZ_X_NEW_UID_GET", new object[] {
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Index 0 is the return code, read before either table.
            E_SUBRC = ((int)(results[0]));
            // E_T_PARAMS was sent at index 0 and comes back at results[1].
            E_T_PARAMS = ((RSZX_EPAR_UID_GETTable)(results[1]));
            // I_T_PARAMS was sent at index 1 and comes back at results[2]; the caller's variable
            // is reassigned to that object.
            I_T_PARAMS = ((RSZX_IPAR_UID_GETTable)(results[2]));
        }
        
        /// <summary>
        /// Sends six tables, of which only E_T_PARAMS and I_T_PARAMS are required; the alert, node
        /// tree, RRI and tree-content tables are optional. I_T_ALERTS and I_T_TREECONTENT share the
        /// type RSZ_X_TREECONTENTTable, so swapping them in the request array or in the unpacking
        /// still compiles but silently moves each table's data into the other parameter.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_OPEN_DELETE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_OPEN_DELETE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_OPEN_DELETE.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_OPEN_DELETE")]
        public virtual void RSZ_X_OPEN_DELETE(
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_OPEN_DELETETable E_T_PARAMS, 
            [RfcParameter(AbapName="I_T_ALERTS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fALERTS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable I_T_ALERTS, 
            [RfcParameter(AbapName="I_T_NODES_TREE", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fNODES_--5fTREE", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSBB_NODES_TREETable I_T_NODES_TREE, 
            [RfcParameter(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_OPEN_DELETETable I_T_PARAMS, 
            [RfcParameter(AbapName="I_T_RRI", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fRRI", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_RRI_TREECONTENTTable I_T_RRI, 
            [RfcParameter(AbapName="I_T_TREECONTENT", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fTREECONTENT", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable I_T_TREECONTENT) {
            // Six tables go out in declaration order, so the reply has seven entries; for example,
            // I_T_RRI at index 4 here is read from results[5].
            object[] results = this.SAPInvoke("RSZ_X_OPEN_DELETE", new object[] {
                        E_T_PARAMS,
                        I_T_ALERTS,
                        I_T_NODES_TREE,
                        I_T_PARAMS,
                        I_T_RRI,
                        I_T_TREECONTENT});
            // The return code comes first, as in each method here.
            E_SUBRC = ((int)(results[0]));
            E_T_PARAMS = ((RSZX_EPAR_OPEN_DELETETable)(results[1]));
            // This slot and results[6] are cast to the same type, so only their positions keep
            // alerts and tree content apart.
            I_T_ALERTS = ((RSZ_X_TREECONTENTTable)(results[2]));
            // The node tree sent at index 2 returns at results[3].
            I_T_NODES_TREE = ((RSBB_NODES_TREETable)(results[3]));
            I_T_PARAMS = ((RSZX_IPAR_OPEN_DELETETable)(results[4]));
            // The RRI table sent at index 4 returns at results[5].
            I_T_RRI = ((RSZX_RRI_TREECONTENTTable)(results[5]));
            // The last table sent, at index 5, is the last read, at results[6]; it shares its type
            // with I_T_ALERTS above.
            I_T_TREECONTENT = ((RSZ_X_TREECONTENTTable)(results[6]));
        }
        
        /// <summary>
        /// Sends seven tables and receives the return code. Only I_T_PARAMS is named as input; the
        /// six E_ tables are still declared INOUT and sent as they stand. E_T_PARAMS,
        /// E_T_TREESTRUCTURE and I_T_PARAMS are required; the alert, node tree, RRI and
        /// tree-content tables are optional. E_T_ALERTS, E_T_NODES_TREE, E_T_RRI and
        /// E_T_TREECONTENT have the same types as the I_ tables that RSZ_X_OPEN_DELETE and
        /// RSZ_X_OPEN_PROP_TXT_GET accept.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_OPEN_FIND", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_OPEN_FIND", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_OPEN_FIND.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_OPEN_FIND")]
        public virtual void RSZ_X_OPEN_FIND(
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_ALERTS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fALERTS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable E_T_ALERTS, 
            [RfcParameter(AbapName="E_T_NODES_TREE", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fNODES_--5fTREE", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSBB_NODES_TREETable E_T_NODES_TREE, 
            [RfcParameter(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_OPEN_FINDTable E_T_PARAMS, 
            [RfcParameter(AbapName="E_T_RRI", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fRRI", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_RRI_TREECONTENTTable E_T_RRI, 
            [RfcParameter(AbapName="E_T_TREECONTENT", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREECONTENT", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable E_T_TREECONTENT, 
            [RfcParameter(AbapName="E_T_TREESTRUCTURE", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fTREESTRUCTURE", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, 
            [RfcParameter(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_OPEN_FINDTable I_T_PARAMS) {
            // Seven tables go out in declaration order, so the reply has eight entries. For
            // example, E_T_TREESTRUCTURE at index 5 here is read from results[6], and I_T_PARAMS
            // at index 6 here is read from results[7].
            object[] results = this.SAPInvoke("RSZ_X_OPEN_FIND", new object[] {
                        E_T_ALERTS,
                        E_T_NODES_TREE,
                        E_T_PARAMS,
                        E_T_RRI,
                        E_T_TREECONTENT,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // The return code is read from index 0 before any table.
            E_SUBRC = ((int)(results[0]));
            // E_T_ALERTS and E_T_TREECONTENT are both cast to RSZ_X_TREECONTENTTable, so a shifted
            // index would still cast without error and put one table's data into the other.
            E_T_ALERTS = ((RSZ_X_TREECONTENTTable)(results[1]));
            E_T_NODES_TREE = ((RSBB_NODES_TREETable)(results[2]));
            E_T_PARAMS = ((RSZX_EPAR_OPEN_FINDTable)(results[3]));
            E_T_RRI = ((RSZX_RRI_TREECONTENTTable)(results[4]));
            // The tree content sent at index 4 returns at results[5].
            E_T_TREECONTENT = ((RSZ_X_TREECONTENTTable)(results[5]));
            // The tree structure table has no counterpart among the inputs of the other methods in
            // this class.
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[6]));
            // The last request entry maps to the last reply entry, results[7].
            I_T_PARAMS = ((RSZX_IPAR_OPEN_FINDTable)(results[7]));
        }
        
        /// <summary>
        /// Sends the same five I_ tables as RSZ_X_OPEN_DELETE (alerts, node tree, parameters, RRI,
        /// tree content) with the same types and optional flags, plus the required E_T_PARAMS and
        /// E_T_PROP_TXT tables, and receives the return code. Every table is declared INOUT, so all
        /// seven are replaced on return. I_T_ALERTS and I_T_TREECONTENT share a type, so their
        /// positions alone keep them apart.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_OPEN_PROP_TXT_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_OPEN_PROP_TXT_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_OPEN_PROP_TXT_GET.Response")]
        [RfcMethodAttribute(AbapName="RSZ_X_OPEN_PROP_TXT_GET")]
        public virtual void RSZ_X_OPEN_PROP_TXT_GET(
            [RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Direction=RFCINOUT.OUT, Optional=true, Length=4, Length2=4), 
             System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] out int E_SUBRC, 
            [RfcParameter(AbapName="E_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_OPEN_PROP_GETTable E_T_PARAMS, 
            [RfcParameter(AbapName="E_T_PROP_TXT", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fPROP_--5fTXT", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_PROP_TEXTSTable E_T_PROP_TXT, 
            [RfcParameter(AbapName="I_T_ALERTS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fALERTS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable I_T_ALERTS, 
            [RfcParameter(AbapName="I_T_NODES_TREE", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fNODES_--5fTREE", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSBB_NODES_TREETable I_T_NODES_TREE, 
            [RfcParameter(AbapName="I_T_PARAMS", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=false), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_OPEN_PROP_GETTable I_T_PARAMS, 
            [RfcParameter(AbapName="I_T_RRI", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fRRI", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_RRI_TREECONTENTTable I_T_RRI, 
            [RfcParameter(AbapName="I_T_TREECONTENT", RfcType=RFCTYPE.RFCTYPE_ITAB, Direction=RFCINOUT.INOUT, Optional=true), 
             System.Xml.Serialization.XmlArrayAttribute("I_--5fT_--5fTREECONTENT", IsNullable=false, Namespace=""),
             System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_TREECONTENTTable I_T_TREECONTENT) {
            // Seven tables go out in declaration order and come back one position later; for
            // example, E_T_PROP_TXT at index 1 here is read from results[2].
            object[] results = this.SAPInvoke("RSZ_X_OPEN_PROP_TXT_GET", new object[] {
                        E_T_PARAMS,
                        E_T_PROP_TXT,
                        I_T_ALERTS,
                        I_T_NODES_TREE,
                        I_T_PARAMS,
                        I_T_RRI,
                        I_T_TREECONTENT});
            // Index 0 holds the return code.
            E_SUBRC = ((int)(results[0]));
            E_T_PARAMS = ((RSZX_EPAR_OPEN_PROP_GETTable)(results[1]));
            // The property text table sent at index 1 is read from index 2.
            E_T_PROP_TXT = ((RSZX_PROP_TEXTSTable)(results[2]));
            // This slot and results[7] are both cast to RSZ_X_TREECONTENTTable; swapping them
            // would compile and mix up alerts with tree content.
            I_T_ALERTS = ((RSZ_X_TREECONTENTTable)(results[3]));
            I_T_NODES_TREE = ((RSBB_NODES_TREETable)(results[4]));
            // I_T_PARAMS sent at index 4 is read from index 5.
            I_T_PARAMS = ((RSZX_IPAR_OPEN_PROP_GETTable)(results[5]));
            I_T_RRI = ((RSZX_RRI_TREECONTENTTable)(results[6]));
            // The last table sent, at index 6, is read from the last reply entry, results[7].
            I_T_TREECONTENT = ((RSZ_X_TREECONTENTTable)(results[7]));
        }
    }
}
