/*
 * Adds a proxy call that fetches a view definition as bytes, together with three flag strings and
 * a message table. It sends I_APPLY_SAMPLE_VARIABLES and the three in/out tables, then copies each
 * out value and each table back from the result array by position.
 */
namespace dramevel.bi.et.Communication.RSBOLAP_BICS_CONSUMER {
    
    /// <summary>
    /// The consumer view definition with sample variables and the variable flags.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSBOLAP_BICS_CONSUMER_2 : BExGeneratedRSBOLAP_BICS_CONSUMER {
        
        /// <summary>
        /// Only the IN flag and the three ref tables go into the request array; the four out
        /// parameters are not sent.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="BICS_CONS_GET_VIEW_DEFINITION")]
        public virtual void BICS_CONS_GET_VIEW_DEFINITION([SAP.Connector.RfcParameterAttribute(AbapName="I_APPLY_SAMPLE_VARIABLES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_APPLY_SAMPLE_VARIABLES, [SAP.Connector.RfcParameterAttribute(AbapName="E_DEFINITION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out byte[] E_DEFINITION, [SAP.Connector.RfcParameterAttribute(AbapName="E_HAS_INPUT_VARIABLES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_HAS_INPUT_VARIABLES, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_REQUIRES_VARIABLE_INPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REQUIRES_VARIABLE_INPUT, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_MESSAGETable E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_SERVICE_DESC_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSBOLAP_S_NAME_VALUETable I_T_SERVICE_DESC_PROPERTIES, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_STATISTIC_INFO) {
            object[] results = this.SAPInvoke("BICS_CONS_GET_VIEW_DEFINITION", new object[] {
                        I_APPLY_SAMPLE_VARIABLES,
                        E_T_MESSAGE,
                        I_T_SERVICE_DESC_PROPERTIES,
                        I_T_STATISTIC_INFO});
            // Results hold the out values first, in declaration order (0 to 3), then the in/out
            // tables in the order they were sent (4 to 6).
            E_DEFINITION = ((byte[])(results[0]));
            E_HAS_INPUT_VARIABLES = ((string)(results[1]));
            E_MAX_MESSAGE_TYPE = ((string)(results[2]));
            E_REQUIRES_VARIABLE_INPUT = ((string)(results[3]));
            E_T_MESSAGE = ((BICS_PROV_MESSAGETable)(results[4]));
            // I_T_SERVICE_DESC_PROPERTIES and I_T_STATISTIC_INFO are in/out, so even these input
            // tables are replaced by the objects the call returns.
            I_T_SERVICE_DESC_PROPERTIES = ((RSBOLAP_S_NAME_VALUETable)(results[5]));
            I_T_STATISTIC_INFO = ((RSSTA_S_EVENTINPUTTable)(results[6]));
        }
    }
}
