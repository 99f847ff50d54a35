/*
 * Adds a node query that sends two parameter structures and a table of search attributes. It gets
 * back a return code, node properties, nodes and messages. The node, property and attribute tables
 * travel as XML data, and the messages as an in/out table.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE {
    
    /// <summary>
    /// The object services with the extended node search.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSOBJS_RFC_INTERFACE_2 : BExGeneratedRSOBJS_RFC_INTERFACE {
        
        [SAP.Connector.RfcMethodAttribute(AbapName="RSOBJS_GET_NODES_X")]
        public virtual void RSOBJS_GET_NODES_X([SAP.Connector.RfcParameterAttribute(AbapName="I_S_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSOBJS_S_INPUT_PARAMS I_S_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="I_S_SEARCH_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSOBJS_S_SEARCH_PARAMS I_S_SEARCH_PARAMS, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_NODE_PROPERTIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out RSOBJS_T_NODE_PROPERTIES E_T_NODE_PROPERTIES, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_NODES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out RSOBJS_T_NODES_RFC E_T_NODES, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_SEARCH_ATTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XMLDATA, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] RSOBJS_T_SEARCH_ATTR I_T_SEARCH_ATTR) {
            // The request holds the three IN values and the in/out message table, in declaration
            // order; the out parameters are not sent.
            object[] results = this.SAPInvoke("RSOBJS_GET_NODES_X", new object[] {
                        I_S_PARAMS,
                        I_S_SEARCH_PARAMS,
                        E_T_MESSAGE,
                        I_T_SEARCH_ATTR});
            // Out values come first in declaration order (0 to 2), then the in/out message table
            // at 3; I_T_SEARCH_ATTR is input only and is not read back.
            E_SUBRC = ((int)(results[0]));
            E_T_NODE_PROPERTIES = ((RSOBJS_T_NODE_PROPERTIES)(results[1]));
            E_T_NODES = ((RSOBJS_T_NODES_RFC)(results[2]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[3]));
        }
    }
}
