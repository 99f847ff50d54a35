using SAP.Connector;
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RSWAD {
    #pragma warning disable
    
    /// <summary>
    ///Structure W3HTML. 
    ///</summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="W3HTML", Length=255, Length2=510)]
    [System.Serializable()]
    public class W3HTML : SAPStructure {
        /// <summary>
        /// LINE holds 255 characters per HTML line, 510 bytes in the double-byte layout; longer
        /// text is split across several rows.
        /// </summary>
        private string _LINE;
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 255 (0x00FF)(255 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="LINE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LINE {
            get {
                return _LINE;
            }
            set {
                _LINE = value;
            }
        }
    }
}
