/*
 * Wraps three remote function calls on an SAP system as methods of a connector client: one reads a
 * component together with its many tables, one checks a component id, and one writes a new
 * component from tables. Each method packs its inputs and table parameters into an object array in
 * a fixed order and hands it, with the function name, to the inherited SAPInvoke. It then unpacks
 * the returned object array by fixed index into its out and ref parameters. The methods keep no
 * state of their own and nothing in them requires a call order. The tables returned by the read
 * use the same types the write accepts, apart from two tables that only the read carries. The
 * parameter attributes give each field's ABAP name, RFC type, direction, length and whether it may
 * be omitted, for both the RFC mapping and the SOAP document form.
 */
namespace dramevel.bi.et.Communication.RZX0 {
    public partial class BExGeneratedRZX0 : SAP.Connector.SAPClient {
        /// <summary>
        /// Calls RSZ_X_COMPONENT_GET with ten character inputs and sixteen table parameters, and
        /// returns three scalars plus every table as it comes back. Every parameter here is marked
        /// Optional=true. For each character parameter Length2 is twice Length, e.g. I_BY_INFOCUBE
        /// is 30/60 and I_LANGUAGE is 1/2, while the int E_SUBRC is 4/4. The XML element names
        /// write each underscore of the ABAP name as --5f. The function name is the same string in
        /// the SOAP attribute, the RfcMethodAttribute and the SAPInvoke call, so a rename has to
        /// touch all three. E_T_HIER_INFO is named E_ but declared INOUT, so it is sent and
        /// returned like the C_T_ tables.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_GET", ResponseElementName="RSZ_X_COMPONENT_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_GET")]
        public virtual void RSZ_X_COMPONENT_GET([System.Xml.Serialization.XmlElementAttribute("I_--5fBY_--5fINFOCUBE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_BY_INFOCUBE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=30, Length2=60)] string I_BY_INFOCUBE, [System.Xml.Serialization.XmlElementAttribute("I_--5fCOMPID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=30, Length2=60)] string I_COMPID, [System.Xml.Serialization.XmlElementAttribute("I_--5fCOMPUID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=25, Length2=50)] string I_COMPUID, [System.Xml.Serialization.XmlElementAttribute("I_--5fGENUNIID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=25, Length2=50)] string I_GENUNIID, [System.Xml.Serialization.XmlElementAttribute("I_--5fLANGUAGE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGUAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_LANGUAGE, [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_OBJVERS, [System.Xml.Serialization.XmlElementAttribute("I_--5fTEMPLATE_--5fTYPE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_TEMPLATE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=3, Length2=6)] string I_TEMPLATE_TYPE, [System.Xml.Serialization.XmlElementAttribute("I_--5fVARIABLE_--5fINFOOBJECT", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_VARIABLE_INFOOBJECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=30, Length2=60)] string I_VARIABLE_INFOOBJECT, [System.Xml.Serialization.XmlElementAttribute("I_--5fVARIABLE_--5fTYPES", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_VARIABLE_TYPES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=10, Length2=20)] string I_VARIABLE_TYPES, [System.Xml.Serialization.XmlElementAttribute("I_--5fWITH_--5fTEMPLATES", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_WITH_TEMPLATES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_WITH_TEMPLATES, [System.Xml.Serialization.XmlElementAttribute("E_--5fBACKUP_--5fEXISTS", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_BACKUP_EXISTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=1, Length2=2)] out string E_BACKUP_EXISTS, [System.Xml.Serialization.XmlElementAttribute("E_--5fCOMPUID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=25, Length2=50)] out string E_COMPUID, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCALC", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_CALCTable C_T_CALC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCELL", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_CELTable C_T_CELL, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPDIR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPIC", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_COMPICTable C_T_COMPIC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTATTR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTDIR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPRIO", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPROP", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTTXT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZELTTXTTable C_T_ELTTXT, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTTXT_--5fUI", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT_UI", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTTXT_UITable C_T_ELTTXT_UI, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTXREF", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fRANGE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_RANGETable C_T_RANGE, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fSELECT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_SELECTTable C_T_SELECT, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fUID_--5fSERVER", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_UID_SERVER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_UID_SERVERTable C_T_UID_SERVER, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fVAR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_VARTable C_T_VAR, 
                [System.Xml.Serialization.XmlArrayAttribute("E_--5fT_--5fHIER_--5fINFO", IsNullable=false, Namespace="")] 
                [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)]
                [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HIER_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)]
                ref RSZ_X_HIER_INFOTable E_T_HIER_INFO
            ) {            
                // The request array lists only the non-out parameters, in the order they are
                // declared. The ten I_ strings fill positions 0 to 9, then the fifteen C_T_ tables
                // and E_T_HIER_INFO fill 10 to 25, for 26 entries. The three out scalars are
                // absent because they have nothing to send. Position is the only link between this
                // array, the signature and the results indexes below, so inserting or moving a
                // parameter means editing all three together.
                object[] results = this.SAPInvoke(
                        "RSZ_X_COMPONENT_GET", new object[] {                            
                            I_BY_INFOCUBE,
                            I_COMPID,
                            I_COMPUID,
                            I_GENUNIID,
                            I_LANGUAGE,
                            I_OBJVERS,
                            I_TEMPLATE_TYPE,
                            I_VARIABLE_INFOOBJECT,
                            I_VARIABLE_TYPES,
                            I_WITH_TEMPLATES,
                            C_T_CALC,
                            C_T_CELL,
                            C_T_COMPDIR,
                            C_T_COMPIC,
                            C_T_ELTATTR,
                            C_T_ELTDIR,
                            C_T_ELTPRIO,
                            C_T_ELTPROP,
                            C_T_ELTTXT,
                            C_T_ELTTXT_UI,
                            C_T_ELTXREF,
                            C_T_RANGE,
                            C_T_SELECT,
                            C_T_UID_SERVER,
                            C_T_VAR,
                            E_T_HIER_INFO});                
                // The results array holds the outputs in declaration order: the three out scalars
                // at 0 to 2, then the sixteen tables at 3 to 18, for 19 entries. Each read is a
                // cast, so an entry of the wrong type throws InvalidCastException. Because ref
                // parameters alias the caller's variables, a throw partway through leaves the
                // tables before that index already replaced and those after it as they were passed
                // in.
                E_BACKUP_EXISTS = ((string)(results[0]));
                // E_COMPUID comes back in the declared 25-character field, the same length as the
                // I_COMPUID and I_GENUNIID inputs.
                E_COMPUID = ((string)(results[1]));
                // E_SUBRC is unboxed from object to int, so a null in this slot throws
                // NullReferenceException rather than yielding zero. The method never inspects the
                // value, so acting on it is left to the caller.
                E_SUBRC = ((int)(results[2]));
                // From here each table is cast back to its own type and assigned to its ref
                // parameter, so the caller's variable now points at whatever object sits at that
                // index. Code should read the table through that variable after the call rather
                // than through a reference taken earlier. A null entry passes the cast and leaves
                // the variable null.
                C_T_CALC = ((RSZ_X_CALCTable)(results[3]));
                C_T_CELL = ((RSZ_X_CELTable)(results[4]));
                C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[5]));
                C_T_COMPIC = ((RSZ_X_COMPICTable)(results[6]));
                C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[7]));
                C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[8]));
                C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[9]));
                C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[10]));
                // The type RSZELTTXTTable is spelled without the X_ its neighbours carry, and that
                // spelling is used as written in the signatures and casts of both methods here.
                C_T_ELTTXT = ((RSZELTTXTTable)(results[11]));
                // C_T_ELTTXT_UI exists only in this method, which shifts the later indexes against
                // the write method. For example, C_T_CALC is 3 here and 2 there because the write
                // has two out scalars rather than three. C_T_ELTXREF is 13 here and 11 there, and
                // the extra step comes from C_T_ELTTXT_UI.
                C_T_ELTTXT_UI = ((RSZ_X_ELTTXT_UITable)(results[12]));
                C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[13]));
                C_T_RANGE = ((RSZ_X_RANGETable)(results[14]));
                C_T_SELECT = ((RSZ_X_SELECTTable)(results[15]));
                C_T_UID_SERVER = ((RSZ_X_UID_SERVERTable)(results[16]));
                C_T_VAR = ((RSZ_X_VARTable)(results[17]));
                // E_T_HIER_INFO is the last result, index 18, just as it is the last request
                // entry, position 25. The write method has no counterpart to it.
                E_T_HIER_INFO = ((RSZ_X_HIER_INFOTable)(results[18]));
            }
        
        /// <summary>
        /// Sends a single 30-character I_COMPID to RSZ_X_COMPONENT_NAME_CHECK and returns only the
        /// int E_SUBRC. Unlike the read, I_COMPID here is marked Optional=false, so it is declared
        /// as a value the function must receive. The method passes the string on exactly as given
        /// and does no checking of its own, so its length, case and emptiness are whatever the
        /// caller supplies.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_NAME_CHECK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_NAME_CHECK", ResponseElementName="RSZ_X_COMPONENT_NAME_CHECK.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_NAME_CHECK")]
        public virtual void RSZ_X_COMPONENT_NAME_CHECK([System.Xml.Serialization.XmlElementAttribute("I_--5fCOMPID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=30, Length2=60)] string I_COMPID, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=4, Length2=4)] out int E_SUBRC) {            
            // The request has one entry and so does the response: I_COMPID goes in at position 0
            // and E_SUBRC comes back at position 0.
            object[] results = this.SAPInvoke(
                    "RSZ_X_COMPONENT_NAME_CHECK", new object[] {                        
                        I_COMPID});            
            // Unboxing to int throws if the slot is null or holds another type. There is no
            // fallback value, and the method does not interpret the code it returns.
            E_SUBRC = ((int)(results[0]));
        }
        
        /// <summary>
        /// Calls RSZ_X_COMPONENT_SET_NEW to write a component from fourteen table parameters. It
        /// takes the required 25-character I_COMPUID plus five optional inputs and returns the
        /// 25-character E_GENUNIID and E_SUBRC. Eleven of the tables are Optional=false; only
        /// C_T_ELTTXT, C_T_UID_SERVER and C_T_VAR are optional. I_NODE is declared as RfcType NUM
        /// of length 10 but typed as string, so the caller supplies its digits as text. It has no
        /// C_T_ELTTXT_UI or E_T_HIER_INFO, and its tables are INOUT, so they come back and replace
        /// the caller's variables.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_SET_NEW", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_SET_NEW", ResponseElementName="RSZ_X_COMPONENT_SET_NEW.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_SET_NEW")]
        public virtual void RSZ_X_COMPONENT_SET_NEW([System.Xml.Serialization.XmlElementAttribute("I_--5fCOMPUID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=25, Length2=50)] string I_COMPUID, [System.Xml.Serialization.XmlElementAttribute("I_--5fCOPY_--5fMODE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_COPY_MODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_COPY_MODE, [System.Xml.Serialization.XmlElementAttribute("I_--5fLANGUAGE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGUAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_LANGUAGE, [System.Xml.Serialization.XmlElementAttribute("I_--5fNODE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_NODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=10, Length2=20)] string I_NODE, [System.Xml.Serialization.XmlElementAttribute("I_--5fOBJVERS", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=1, Length2=2)] string I_OBJVERS, [System.Xml.Serialization.XmlElementAttribute("I_--5fROLE", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="I_ROLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_IN, Length=30, Length2=60)] string I_ROLE, [System.Xml.Serialization.XmlElementAttribute("E_--5fGENUNIID", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=25, Length2=50)] out string E_GENUNIID, [System.Xml.Serialization.XmlElementAttribute("E_--5fSUBRC", IsNullable=false, Namespace="")] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_OUT, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCALC", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_CALCTable C_T_CALC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCELL", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_CELTable C_T_CELL, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPDIR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fCOMPIC", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_COMPICTable C_T_COMPIC, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTATTR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTDIR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPRIO", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTPROP", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTTXT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZELTTXTTable C_T_ELTTXT, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fELTXREF", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fRANGE", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_RANGETable C_T_RANGE, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fSELECT", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=false, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_SELECTTable C_T_SELECT, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fUID_--5fSERVER", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_UID_SERVER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_UID_SERVERTable C_T_UID_SERVER, [System.Xml.Serialization.XmlArrayAttribute("C_--5fT_--5fVAR", IsNullable=false, Namespace="")] [System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.RFCINOUT_INOUT)] ref RSZ_X_VARTable C_T_VAR) {
            // The request array holds 20 entries: the six I_ inputs at positions 0 to 5 in
            // declaration order, then the fourteen tables at 6 to 19. E_GENUNIID and E_SUBRC are
            // out only, so they are not sent. As with the read, position alone links this array,
            // the signature and the results indexes, so all three have to change together.
            object[] results = this.SAPInvoke(
                    "RSZ_X_COMPONENT_SET_NEW", new object[] {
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
            // Results hold 16 entries: the two out scalars at 0 and 1, then the fourteen tables at
            // 2 to 15, in the same order as in the request.
            E_GENUNIID = ((string)(results[0]));
            // E_SUBRC is unboxed to int and is not examined here. A null slot throws instead of
            // giving zero.
            E_SUBRC = ((int)(results[1]));
            // Each table is written back through its ref parameter, replacing the object the
            // caller passed with the one at that index. If a cast throws midway, the tables before
            // that index are already replaced and the later ones are left as passed in.
            C_T_CALC = ((RSZ_X_CALCTable)(results[2]));
            C_T_CELL = ((RSZ_X_CELTable)(results[3]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[4]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[5]));
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[6]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[7]));
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[8]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[9]));
            // C_T_ELTTXT is optional here while its neighbours are required, but it still keeps
            // its fixed slot, index 10, like every other table.
            C_T_ELTTXT = ((RSZELTTXTTable)(results[10]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[11]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[12]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[13]));
            // C_T_UID_SERVER and C_T_VAR, the other two optional tables, close the list at indexes
            // 14 and 15, the last slots of the 16-entry results.
            C_T_UID_SERVER = ((RSZ_X_UID_SERVERTable)(results[14]));
            C_T_VAR = ((RSZ_X_VARTable)(results[15]));
        }
    }
}
