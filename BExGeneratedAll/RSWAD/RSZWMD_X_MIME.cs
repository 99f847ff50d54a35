using SAP.Connector;
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RSWAD {
    #pragma warning disable
    
    /// <summary>
    ///Structure RSZWMD_X_MIME. 
    ///</summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZWMD_X_MIME", Length=4228, Length2=8452)]
    [System.Serializable()]
    public class RSZWMD_X_MIME : SAPStructure {
        /// <summary>
        /// NAME takes 4096 characters, or 8192 bytes in the double-byte layout, and MIMETYPE
        /// follows straight after at Offset2 8192.
        /// </summary>
        private string _NAME;
        private string _MIMETYPE;
        /// <summary>
        /// LENGTH is at Offset 4224, which is 4096 plus 128, and Offset2 8448, which is 8192 plus
        /// 256; adding its 4 bytes gives the 4228 and 8452 structure lengths.
        /// </summary>
        private int _LENGTH;
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 4096 (0x1000)(4096 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4096, Length2=8192, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("NAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NAME {
            get {
                return _NAME;
            }
            set {
                _NAME = value;
            }
        }
        
        /// <summary>
        ///ABAP type "CHAR". 
        ///<para>SAP Data type: CHAR, SAP Length: 128 (0x0080)(128 bytes as UNICODE) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="MIMETYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=128, Length2=256, Offset=4096, Offset2=8192)]
        [System.Xml.Serialization.XmlElementAttribute("MIMETYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MIMETYPE {
            get {
                return _MIMETYPE;
            }
            set {
                _MIMETYPE = value;
            }
        }
        
        /// <summary>
        ///ABAP type "INT4". 
        ///<para>SAP Data type: INT4, SAP Length: 4 (0x0004)(4 bytes) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="LENGTH", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=4224, Offset2=8448)]
        [System.Xml.Serialization.XmlElementAttribute("LENGTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int LENGTH {
            // LENGTH is an int and reads 0 when unset; the code here never links it to any other
            // field.
            get {
                return _LENGTH;
            }
            set {
                _LENGTH = value;
            }
        }
    }
}
