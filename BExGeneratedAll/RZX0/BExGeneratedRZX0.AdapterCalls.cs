/*
 * Adds six remote query-component calls to the partial RZX0 connector client, plus the row and
 * table types of the ELTPRIO_2 table. Each method sends its scalar inputs, then its tables,
 * through SAPInvoke and leaves pure out parameters out of the array. It then reads the result
 * array back by position: out scalars first in declaration order, then every table in the order
 * sent. RSZ_X_QUERY_CHECK, RSZ_X_COMPONENT_SET_NEW and RSZ_X_COMPONENT_GET declare their shared
 * element tables with the same types in the same relative order. Tables filled by one of these
 * calls can therefore be handed to another without conversion.
 */
namespace dramevel.bi.et.Communication.RZX0 {
    
    /// <summary>
    /// The query component calls in the form the adapter sends them: with the designer version,
    /// the second priority table and the further flags.
    /// </summary>
    public partial class BExGeneratedRZX0 {
        
        /// <summary>
        /// All seven inputs are non-optional character values. E_CANCELED and E_SUBRC only flow
        /// back, and E_T_ELTTASK is the one table. That table is declared in/out, so it is sent as
        /// well as replaced on return.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_ENQUEUE")]
        public virtual void RSZ_X_COMPONENT_ENQUEUE([SAP.Connector.RfcParameterAttribute(AbapName="I_COMPID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPID, [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_ELTUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_ELTUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_GENUNIID, [SAP.Connector.RfcParameterAttribute(AbapName="I_MODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_MODE, [SAP.Connector.RfcParameterAttribute(AbapName="I_NO_POPUP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_NO_POPUP, [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName="E_CANCELED", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_CANCELED, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ELTTASK", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTTASKTable E_T_ELTTASK) {
            // Eight entries: the seven inputs in declaration order, then E_T_ELTTASK. The two out
            // scalars are not sent.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_ENQUEUE", new object[] {
                        I_COMPID,
                        I_COMPUID,
                        I_ELTUID,
                        I_GENUNIID,
                        I_MODE,
                        I_NO_POPUP,
                        I_OBJVERS,
                        E_T_ELTTASK});
            // E_CANCELED and E_SUBRC take indexes 0 and 1 in declaration order, and the table
            // follows at 2. E_CANCELED is a (string) cast, so a null there simply gives null.
            E_CANCELED = ((string)(results[0]));
            // E_SUBRC is unboxed with an (int) cast. A null at index 1 throws
            // NullReferenceException and a boxed non-int throws InvalidCastException, so neither
            // silently becomes 0.
            E_SUBRC = ((int)(results[1]));
            E_T_ELTTASK = ((RSZ_X_ELTTASKTable)(results[2]));
        }
        
        /// <summary>
        /// Takes three inputs and thirteen element tables and returns only E_SUBRC as a scalar. Its
        /// tables are those of RSZ_X_COMPONENT_SET_NEW minus C_T_ELTTXT and C_T_UID_SERVER, in the
        /// same relative order.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_QUERY_CHECK")]
        public virtual void RSZ_X_QUERY_CHECK([SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_EXECUTABLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_EXECUTABLE, [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CALCTable C_T_CALC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CELTable C_T_CELL, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPICTable C_T_COMPIC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO_2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIO_2Table C_T_ELTPRIO_2, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_RANGETable C_T_RANGE, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_SELECTTable C_T_SELECT, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_VARTable C_T_VAR) {
            // Sixteen entries: I_COMPUID, I_EXECUTABLE and I_OBJVERS, then the thirteen tables in
            // declaration order.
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
                        C_T_ELTPRIO_2,
                        C_T_ELTPROP,
                        C_T_ELTXREF,
                        C_T_RANGE,
                        C_T_SELECT,
                        C_T_VAR});
            // The three inputs are not returned, and E_SUBRC takes index 0. For example, C_T_CALC,
            // sent as the fourth entry, comes back at index 1. C_T_VAR, sent sixteenth, comes back
            // at 13.
            E_SUBRC = ((int)(results[0]));
            C_T_CALC = ((RSZ_X_CALCTable)(results[1]));
            C_T_CELL = ((RSZ_X_CELTable)(results[2]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[3]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[4]));
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[5]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[6]));
            // C_T_ELTPRIO and C_T_ELTPRIO_2 sit side by side at 7 and 8. Adding a table between
            // them in the argument array means every cast from index 8 on must move up by one.
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[7]));
            C_T_ELTPRIO_2 = ((RSZ_X_ELTPRIO_2Table)(results[8]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[9]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[10]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[11]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[12]));
            C_T_VAR = ((RSZ_X_VARTable)(results[13]));
        }
        
        /// <summary>
        /// Sends eight inputs and fifteen tables and returns E_GENUNIID and E_SUBRC. Compared with
        /// RSZ_X_QUERY_CHECK, it adds C_T_ELTTXT after C_T_ELTPROP and C_T_UID_SERVER after
        /// C_T_SELECT.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_SET_NEW")]
        public virtual void RSZ_X_COMPONENT_SET_NEW([SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_COPY_MODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COPY_MODE, [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGUAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_LANGUAGE, [SAP.Connector.RfcParameterAttribute(AbapName="I_NO_POPUP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_NO_POPUP, [SAP.Connector.RfcParameterAttribute(AbapName="I_NODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_NODE, [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName="I_QD_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_QD_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="I_ROLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_ROLE, [SAP.Connector.RfcParameterAttribute(AbapName="E_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_GENUNIID, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CALCTable C_T_CALC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CELTable C_T_CELL, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPICTable C_T_COMPIC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO_2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIO_2Table C_T_ELTPRIO_2, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZELTTXTTable C_T_ELTTXT, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_RANGETable C_T_RANGE, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_SELECTTable C_T_SELECT, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_UID_SERVER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_UID_SERVERTable C_T_UID_SERVER, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_VARTable C_T_VAR) {
            // Twenty-three entries: the eight inputs in declaration order, from I_COMPUID to
            // I_ROLE, then the fifteen tables.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_SET_NEW", new object[] {
                        I_COMPUID,
                        I_COPY_MODE,
                        I_LANGUAGE,
                        I_NO_POPUP,
                        I_NODE,
                        I_OBJVERS,
                        I_QD_VERSION,
                        I_ROLE,
                        C_T_CALC,
                        C_T_CELL,
                        C_T_COMPDIR,
                        C_T_COMPIC,
                        C_T_ELTATTR,
                        C_T_ELTDIR,
                        C_T_ELTPRIO,
                        C_T_ELTPRIO_2,
                        C_T_ELTPROP,
                        C_T_ELTTXT,
                        C_T_ELTXREF,
                        C_T_RANGE,
                        C_T_SELECT,
                        C_T_UID_SERVER,
                        C_T_VAR});
            // Two out scalars fill indexes 0 and 1, so each table sits at its position among the
            // tables plus 2. C_T_CALC, the first table, is at 2, and C_T_VAR, the fifteenth, is at
            // 16. E_GENUNIID is a (string) cast and passes a null through; E_SUBRC is unboxed and
            // throws on null.
            E_GENUNIID = ((string)(results[0]));
            E_SUBRC = ((int)(results[1]));
            C_T_CALC = ((RSZ_X_CALCTable)(results[2]));
            C_T_CELL = ((RSZ_X_CELTable)(results[3]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[4]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[5]));
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[6]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[7]));
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[8]));
            C_T_ELTPRIO_2 = ((RSZ_X_ELTPRIO_2Table)(results[9]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[10]));
            // C_T_ELTTXT is typed RSZELTTXTTable, and the cast must use that exact type. This slot
            // is the first one where the indexes differ from RSZ_X_QUERY_CHECK by more than a
            // fixed offset.
            C_T_ELTTXT = ((RSZELTTXTTable)(results[11]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[12]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[13]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[14]));
            // C_T_UID_SERVER lies between C_T_SELECT and C_T_VAR here and in RSZ_X_COMPONENT_GET.
            // Inserting a table at that point shifts C_T_VAR in both the array and the casts.
            C_T_UID_SERVER = ((RSZ_X_UID_SERVERTable)(results[15]));
            C_T_VAR = ((RSZ_X_VARTable)(results[16]));
        }
        
        /// <summary>
        /// Sends thirteen non-optional inputs and seventeen tables and returns three scalars.
        /// E_T_HIER_INFO is declared in/out like the C_T_ tables, so despite its E_ prefix it is
        /// sent in the argument array and replaced on return. C_T_ELTTXT_UI occurs only in this
        /// call.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_GET")]
        public virtual void RSZ_X_COMPONENT_GET([SAP.Connector.RfcParameterAttribute(AbapName="I_BY_INFOCUBE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_BY_INFOCUBE, [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPID, [SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_CONVERT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_CONVERT, [SAP.Connector.RfcParameterAttribute(AbapName="I_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_GENUNIID, [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGUAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_LANGUAGE, [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName="I_QD_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_QD_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="I_TEMPLATE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_TEMPLATE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="I_UNCHANGED", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_UNCHANGED, [SAP.Connector.RfcParameterAttribute(AbapName="I_VARIABLE_INFOOBJECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_VARIABLE_INFOOBJECT, [SAP.Connector.RfcParameterAttribute(AbapName="I_VARIABLE_TYPES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_VARIABLE_TYPES, [SAP.Connector.RfcParameterAttribute(AbapName="I_WITH_TEMPLATES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_WITH_TEMPLATES, [SAP.Connector.RfcParameterAttribute(AbapName="E_BACKUP_EXISTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_BACKUP_EXISTS, [SAP.Connector.RfcParameterAttribute(AbapName="E_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CALC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CALCTable C_T_CALC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_CELL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_CELTable C_T_CELL, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPDIRTable C_T_COMPDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_COMPIC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_COMPICTable C_T_COMPIC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTATTRTable C_T_ELTATTR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTDIR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTDIRTable C_T_ELTDIR, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIOTable C_T_ELTPRIO, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPRIO_2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPRIO_2Table C_T_ELTPRIO_2, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTPROP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTPROPTable C_T_ELTPROP, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZELTTXTTable C_T_ELTTXT, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTTXT_UI", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTTXT_UITable C_T_ELTTXT_UI, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_ELTXREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_ELTXREFTable C_T_ELTXREF, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_RANGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_RANGETable C_T_RANGE, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_SELECT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_SELECTTable C_T_SELECT, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_UID_SERVER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_UID_SERVERTable C_T_UID_SERVER, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_VARTable C_T_VAR, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HIER_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_HIER_INFOTable E_T_HIER_INFO) {
            // Thirty entries: the thirteen inputs, from I_BY_INFOCUBE to I_WITH_TEMPLATES, then
            // the seventeen tables ending with E_T_HIER_INFO.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_GET", new object[] {
                        I_BY_INFOCUBE,
                        I_COMPID,
                        I_COMPUID,
                        I_CONVERT,
                        I_GENUNIID,
                        I_LANGUAGE,
                        I_OBJVERS,
                        I_QD_VERSION,
                        I_TEMPLATE_TYPE,
                        I_UNCHANGED,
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
                        C_T_ELTPRIO_2,
                        C_T_ELTPROP,
                        C_T_ELTTXT,
                        C_T_ELTTXT_UI,
                        C_T_ELTXREF,
                        C_T_RANGE,
                        C_T_SELECT,
                        C_T_UID_SERVER,
                        C_T_VAR,
                        E_T_HIER_INFO});
            // Three out scalars take indexes 0 to 2 in declaration order, so the tables start at
            // 3. For example, C_T_ELTTXT_UI is at 13, C_T_VAR is at 18, and E_T_HIER_INFO, the
            // last table sent, is at 19.
            E_BACKUP_EXISTS = ((string)(results[0]));
            // E_BACKUP_EXISTS and E_COMPUID are (string) casts, so a null at indexes 0 or 1 yields
            // a null string. E_SUBRC at 2 is unboxed and throws instead.
            E_COMPUID = ((string)(results[1]));
            E_SUBRC = ((int)(results[2]));
            C_T_CALC = ((RSZ_X_CALCTable)(results[3]));
            C_T_CELL = ((RSZ_X_CELTable)(results[4]));
            C_T_COMPDIR = ((RSZ_X_COMPDIRTable)(results[5]));
            C_T_COMPIC = ((RSZ_X_COMPICTable)(results[6]));
            C_T_ELTATTR = ((RSZ_X_ELTATTRTable)(results[7]));
            C_T_ELTDIR = ((RSZ_X_ELTDIRTable)(results[8]));
            C_T_ELTPRIO = ((RSZ_X_ELTPRIOTable)(results[9]));
            C_T_ELTPRIO_2 = ((RSZ_X_ELTPRIO_2Table)(results[10]));
            C_T_ELTPROP = ((RSZ_X_ELTPROPTable)(results[11]));
            C_T_ELTTXT = ((RSZELTTXTTable)(results[12]));
            // C_T_ELTTXT_UI directly follows C_T_ELTTXT here. It moves every later table one index
            // up compared with RSZ_X_COMPONENT_SET_NEW: C_T_VAR is at 18 here and at 16 there.
            C_T_ELTTXT_UI = ((RSZ_X_ELTTXT_UITable)(results[13]));
            C_T_ELTXREF = ((RSZ_X_ELTXREFTable)(results[14]));
            C_T_RANGE = ((RSZ_X_RANGETable)(results[15]));
            C_T_SELECT = ((RSZ_X_SELECTTable)(results[16]));
            C_T_UID_SERVER = ((RSZ_X_UID_SERVERTable)(results[17]));
            C_T_VAR = ((RSZ_X_VARTable)(results[18]));
            E_T_HIER_INFO = ((RSZ_X_HIER_INFOTable)(results[19]));
        }
        
        /// <summary>
        /// The smallest call here: two character inputs and one string result. It takes no tables,
        /// so no parameter is passed by ref.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_DOCU_URL_GET")]
        public virtual void RSZ_X_DOCU_URL_GET([SAP.Connector.RfcParameterAttribute(AbapName="I_OBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJNM, [SAP.Connector.RfcParameterAttribute(AbapName="I_TLOGO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_TLOGO, [SAP.Connector.RfcParameterAttribute(AbapName="E_URL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_URL) {
            // Only I_OBJNM and I_TLOGO are sent; E_URL is a pure out parameter.
            object[] results = this.SAPInvoke("RSZ_X_DOCU_URL_GET", new object[] {
                        I_OBJNM,
                        I_TLOGO});
            // E_URL is the only value returned, at index 0. A (string) cast leaves it null if
            // nothing came back there.
            E_URL = ((string)(results[0]));
        }
        
        /// <summary>
        /// I_T_PARAMS is declared in/out despite its I_ prefix, so it is overwritten on return just
        /// like the three E_ tables. A caller reusing the same variable for a later call sends
        /// whatever this call returned.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_INFOCUBES_GET")]
        public virtual void RSZ_X_INFOCUBES_GET([SAP.Connector.RfcParameterAttribute(AbapName="I_INFOAREA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_INFOAREA, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_INFOCUBE_F4", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_TREECONTENTTable E_T_INFOCUBE_F4, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZX_EPAR_IC_LIST_GETTable E_T_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TREESTRUCTURE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZ_X_TREESTRUCTURETable E_T_TREESTRUCTURE, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_TABLE, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZX_IPAR_IC_LIST_GETTable I_T_PARAMS) {
            // I_INFOAREA first, then the four tables in declaration order with I_T_PARAMS last.
            object[] results = this.SAPInvoke("RSZ_X_INFOCUBES_GET", new object[] {
                        I_INFOAREA,
                        E_T_INFOCUBE_F4,
                        E_T_PARAMS,
                        E_T_TREESTRUCTURE,
                        I_T_PARAMS});
            // E_SUBRC is at 0, and the tables follow at 1 to 4 in the order sent. I_T_PARAMS at
            // index 4 replaces the caller's variable as the last step.
            E_SUBRC = ((int)(results[0]));
            E_T_INFOCUBE_F4 = ((RSZ_X_TREECONTENTTable)(results[1]));
            E_T_PARAMS = ((RSZX_EPAR_IC_LIST_GETTable)(results[2]));
            E_T_TREESTRUCTURE = ((RSZ_X_TREESTRUCTURETable)(results[3]));
            I_T_PARAMS = ((RSZX_IPAR_IC_LIST_GETTable)(results[4]));
        }
        
        /// <summary>
        /// Five non-optional character inputs, no tables, and E_SUBRC as the only result.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_DELETE")]
        public virtual void RSZ_X_COMPONENT_DELETE([SAP.Connector.RfcParameterAttribute(AbapName="I_COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_COMPUID, [SAP.Connector.RfcParameterAttribute(AbapName="I_DELETE_VARIABLES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_DELETE_VARIABLES, [SAP.Connector.RfcParameterAttribute(AbapName="I_ENQMODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_ENQMODE, [SAP.Connector.RfcParameterAttribute(AbapName="I_NO_POPUP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_NO_POPUP, [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_OBJVERS, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC) {
            // Five entries, in declaration order from I_COMPUID to I_OBJVERS.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_DELETE", new object[] {
                        I_COMPUID,
                        I_DELETE_VARIABLES,
                        I_ENQMODE,
                        I_NO_POPUP,
                        I_OBJVERS});
            // E_SUBRC is unboxed from index 0. A null there throws NullReferenceException rather
            // than reading as 0.
            E_SUBRC = ((int)(results[0]));
        }
    }
    
    /// <summary>
    /// Row of the ELTPRIO_2 table: five string properties, each backed by a private field. The
    /// AbapName in each RfcFieldAttribute, not the property name, carries the ABAP field name.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_ELTPRIO_2")]
    [System.SerializableAttribute()]
    public class RSZ_X_ELTPRIO_2 : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// All five fields are declared RFCTYPE_CHAR and typed string. A field that has not been
        /// assigned holds null, the default for a string field.
        /// </summary>
        private string _COMPUID;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="COMPUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string COMPUID {
            get { return this._COMPUID; }
            set { this._COMPUID = value; }
        }
        
        private string _ELTUID;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="ELTUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string ELTUID {
            get { return this._ELTUID; }
            set { this._ELTUID = value; }
        }
        
        private string _INPUTABLE_CNT;
        
        /// <summary>
        /// INPUTABLE_CNT, UCONV_CNT and DISAGGR_CNT are strings like the two identifiers. Any
        /// numeric use needs a parse at the caller.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="INPUTABLE_CNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string INPUTABLE_CNT {
            get { return this._INPUTABLE_CNT; }
            set { this._INPUTABLE_CNT = value; }
        }
        
        private string _UCONV_CNT;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="UCONV_CNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string UCONV_CNT {
            get { return this._UCONV_CNT; }
            set { this._UCONV_CNT = value; }
        }
        
        private string _DISAGGR_CNT;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="DISAGGR_CNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string DISAGGR_CNT {
            get { return this._DISAGGR_CNT; }
            set { this._DISAGGR_CNT = value; }
        }
    }
    
    /// <summary>
    /// Table of RSZ_X_ELTPRIO_2 rows. It is passed as C_T_ELTPRIO_2 to RSZ_X_QUERY_CHECK,
    /// RSZ_X_COMPONENT_SET_NEW and RSZ_X_COMPONENT_GET.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSZ_X_ELTPRIO_2Table : SAP.Connector.SAPTable {
        
        /// <summary>
        /// GetElementType and CreateNewRow must both name RSZ_X_ELTPRIO_2; otherwise new rows would
        /// not be of the declared element type.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZ_X_ELTPRIO_2);
        }
        
        /// <summary>
        /// Returns a fresh row with every field null, which a caller fills before adding it to the
        /// table.
        /// </summary>
        public override object CreateNewRow() {
            return new RSZ_X_ELTPRIO_2();
        }
    }
}
