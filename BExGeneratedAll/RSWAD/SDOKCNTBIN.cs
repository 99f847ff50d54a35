/*
 * Maps the RFC structure SDOKCNTBIN, one raw 1022-byte field, onto a .NET class so the SAP
 * connector can carry binary content lines as byte arrays.
 */
using SAP.Connector;
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RSWAD {
    #pragma warning disable
    
    /// <summary>
    ///Structure SDOKCNTBIN. 
    ///</summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="SDOKCNTBIN", Length=1022, Length2=1022)]
    [System.Serializable()]
    public class SDOKCNTBIN : SAPStructure {
        /// <summary>
        /// RAW field: Length and Length2 are both 1022 because bytes are not widened under Unicode,
        /// unlike the CHAR fields elsewhere.
        /// </summary>
        private byte[] _LINE;
        
        /// <summary>
        ///ABAP type "RAW". 
        ///<para>SAP Data type: RAW, SAP Length: 1022 (0x03FE)(1022 bytes) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="LINE", RfcType=RFCTYPE.RFCTYPE_BYTE, Length=1022, Length2=1022, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public byte[] LINE {
            get {
                return _LINE;
            }
            set {
                _LINE = value;
            }
        }
    }
}
