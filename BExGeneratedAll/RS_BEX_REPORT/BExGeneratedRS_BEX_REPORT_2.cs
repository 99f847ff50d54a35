/*
 * Wraps three remote functions for a report, which load it, save it and fetch a definition. It
 * also defines the row and table types for report texts and for name/value properties. Each method
 * sends its IN and INOUT arguments to SAPInvoke as one object array. It then copies the returned
 * array into its out and ref parameters by index, with the OUT-only values first and the tables
 * last. The load and save methods use the same header, text, text-table and cross-reference table
 * types, on opposite sides of the call.
 */
namespace dramevel.bi.et.Communication.RS_BEX_REPORT {
    
    /// <summary>
    /// The report group with the report texts in load and save and the view definition of a query.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRS_BEX_REPORT_2 : BExGeneratedRS_BEX_REPORT {
        
        /// <summary>
        /// Sends one parameter structure and three tables. Gets back eight scalars and structures
        /// followed by the three tables. The header and text structures it returns have the same
        /// types that RS_BEX_REPORT_SAVE_RFC takes as input.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RS_BEX_REPORT_LOAD_RFC")]
        public virtual void RS_BEX_REPORT_LOAD_RFC([SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSER_IPAR_OBJGET I_S_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_REPORT_DESIGN_XML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REPORT_DESIGN_XML, [SAP.Connector.RfcParameterAttribute(AbapName="E_REPORT_HEADER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out RSER_X_HEADER E_REPORT_HEADER, [SAP.Connector.RfcParameterAttribute(AbapName="E_REPORT_RUNTIME_XML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REPORT_RUNTIME_XML, [SAP.Connector.RfcParameterAttribute(AbapName="E_REPORT_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out RSER_X_TEXT E_REPORT_TEXT, [SAP.Connector.RfcParameterAttribute(AbapName="E_REPORT_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REPORT_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="E_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out RSER_EPAR_OBJGET E_S_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ERPTTEXTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_ERPTTEXTSTable E_T_ERPTTEXTS, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_REPORT_XREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_ERPTXREFTable E_T_REPORT_XREF) {
            // I_S_PARAMS goes at position 0, then the three tables at positions 1 to 3; the eight
            // OUT values are not sent because C# does not let an out parameter be read before it
            // is assigned.
            object[] results = this.SAPInvoke("RS_BEX_REPORT_LOAD_RFC", new object[] {
                        I_S_PARAMS,
                        E_T_ERPTTEXTS,
                        E_T_MESSAGE,
                        E_T_REPORT_XREF});
            // Indices 0 to 7 hold the OUT values in the order they are declared. The string and
            // structure casts pass a null through, while the int at index 7 does not.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_REPORT_DESIGN_XML = ((string)(results[1]));
            E_REPORT_HEADER = ((RSER_X_HEADER)(results[2]));
            E_REPORT_RUNTIME_XML = ((string)(results[3]));
            E_REPORT_TEXT = ((RSER_X_TEXT)(results[4]));
            E_REPORT_VERSION = ((string)(results[5]));
            E_S_PARAMS = ((RSER_EPAR_OBJGET)(results[6]));
            // The unboxing cast throws if results[7] is null or is not a boxed int.
            E_SUBRC = ((int)(results[7]));
            // Tables sent at positions 1 to 3 come back at indices 8 to 10, offset by the eight
            // OUT values ahead of them. The caller's table variables are replaced by these
            // objects.
            E_T_ERPTTEXTS = ((RSER_X_ERPTTEXTSTable)(results[8]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[9]));
            E_T_REPORT_XREF = ((RSER_X_ERPTXREFTable)(results[10]));
        }
        
        /// <summary>
        /// Sends six inputs and three tables, and gets back two scalars followed by the three
        /// tables. I_T_ERPTTEXTS and I_T_XREF are ref parameters despite their prefix, so the
        /// caller's variables are overwritten with the returned tables.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RS_BEX_REPORT_SAVE_RFC")]
        public virtual void RS_BEX_REPORT_SAVE_RFC([SAP.Connector.RfcParameterAttribute(AbapName="I_REPORT_DESIGN_XML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_REPORT_DESIGN_XML, [SAP.Connector.RfcParameterAttribute(AbapName="I_REPORT_HEADER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSER_X_HEADER I_REPORT_HEADER, [SAP.Connector.RfcParameterAttribute(AbapName="I_REPORT_RUNTIME_XML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_REPORT_RUNTIME_XML, [SAP.Connector.RfcParameterAttribute(AbapName="I_REPORT_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_REPORT_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSER_IPAR_OBJSET I_S_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="I_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSER_X_TEXT I_TEXT, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_ERPTTEXTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_ERPTTEXTSTable I_T_ERPTTEXTS, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_XREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_ERPTXREFTable I_T_XREF) {
            // The six inputs occupy positions 0 to 5 and the tables positions 6 to 8. The tables
            // follow their declaration order, E_T_MESSAGE first.
            object[] results = this.SAPInvoke("RS_BEX_REPORT_SAVE_RFC", new object[] {
                        I_REPORT_DESIGN_XML,
                        I_REPORT_HEADER,
                        I_REPORT_RUNTIME_XML,
                        I_REPORT_VERSION,
                        I_S_PARAMS,
                        I_TEXT,
                        E_T_MESSAGE,
                        I_T_ERPTTEXTS,
                        I_T_XREF});
            // Only two OUT scalars come back, so the tables sent at positions 6 to 8 are read from
            // indices 2 to 4.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            // The unboxing cast throws if results[1] is null or is not a boxed int.
            E_SUBRC = ((int)(results[1]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[2]));
            I_T_ERPTTEXTS = ((RSER_X_ERPTTEXTSTable)(results[3]));
            I_T_XREF = ((RSER_X_ERPTXREFTable)(results[4]));
        }
        
        /// <summary>
        /// Sends one flag and two tables, and gets back four OUT values followed by the two tables.
        /// I_T_SERVICE_DESC_PROPERTIES holds RSER_X_QUERY_NAME name/value rows and is replaced by
        /// the returned table.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RS_BEX_REPORT_BICS_XML_GET")]
        public virtual void RS_BEX_REPORT_BICS_XML_GET([SAP.Connector.RfcParameterAttribute(AbapName="I_APPLY_SAMPLE_VARIABLES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_APPLY_SAMPLE_VARIABLES, [SAP.Connector.RfcParameterAttribute(AbapName="E_DEFINITION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out byte[] E_DEFINITION, [SAP.Connector.RfcParameterAttribute(AbapName="E_HAS_INPUT_VARIABLES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_HAS_INPUT_VARIABLES, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_REQUIRES_VARIABLE_INPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REQUIRES_VARIABLE_INPUT, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_SERVICE_DESC_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_QUERY_NAMETable I_T_SERVICE_DESC_PROPERTIES) {
            // The flag goes at position 0, followed by the two tables in declaration order.
            object[] results = this.SAPInvoke("RS_BEX_REPORT_BICS_XML_GET", new object[] {
                        I_APPLY_SAMPLE_VARIABLES,
                        E_T_MESSAGE,
                        I_T_SERVICE_DESC_PROPERTIES});
            // Indices 0 to 3 hold the OUT values in the order they are declared, with the
            // definition as a byte array at index 0.
            E_DEFINITION = ((byte[])(results[0]));
            E_HAS_INPUT_VARIABLES = ((string)(results[1]));
            E_MAX_MESSAGE_TYPE = ((string)(results[2]));
            E_REQUIRES_VARIABLE_INPUT = ((string)(results[3]));
            // The tables sent at positions 1 and 2 come back at indices 4 and 5.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[4]));
            I_T_SERVICE_DESC_PROPERTIES = ((RSER_X_QUERY_NAMETable)(results[5]));
        }
    }
    
    /// <summary>
    /// The row type of RSER_X_ERPTTEXTSTable, bound by its AbapName to the remote structure; it
    /// declares no fields of its own here.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSER_X_ERPTTEXTS")]
    [System.SerializableAttribute()]
    public class RSER_X_ERPTTEXTS : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// A table of RSER_X_ERPTTEXTS rows, shared by load as output and save as input. Both overrides
    /// must name the same row type.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSER_X_ERPTTEXTSTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSER_X_ERPTTEXTS);
        }
        
        public override object CreateNewRow() {
            return new RSER_X_ERPTTEXTS();
        }
    }
    
    /// <summary>
    /// A name/value row, bound to the remote structure by its AbapName. Each property maps to a
    /// remote CHAR field through the AbapName on its RfcFieldAttribute.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSER_X_QUERY_NAME")]
    [System.SerializableAttribute()]
    public class RSER_X_QUERY_NAME : SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Backing store for NAME; the property reads and writes it with no checks, so null or any
        /// length is kept as given.
        /// </summary>
        private string _NAME;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string NAME {
            get { return this._NAME; }
            set { this._NAME = value; }
        }
        
        /// <summary>
        /// Backing store for VALUE, kept exactly as set, in the same way as _NAME.
        /// </summary>
        private string _VALUE;
        
        [SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR)]
        public string VALUE {
            get { return this._VALUE; }
            set { this._VALUE = value; }
        }
    }
    
    /// <summary>
    /// A table of RSER_X_QUERY_NAME rows, used for I_T_SERVICE_DESC_PROPERTIES. Both overrides must
    /// name the same row type, and each call to CreateNewRow returns a new, empty row.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSER_X_QUERY_NAMETable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSER_X_QUERY_NAME);
        }
        
        public override object CreateNewRow() {
            return new RSER_X_QUERY_NAME();
        }
    }
}
