/*
 * Maps the ABAP structure RSZX_EPAR_COMP_LIST_GET, whose single one-character DUMMY field at
 * offset 0 makes up the whole Length 1, or Length2 2.
 */
namespace dramevel.bi.et.Communication.RZX0{
    using System.Xml.Serialization;
    using SAP.Connector;
    using dramevel.bi.et.Communication;
    
    
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_EPAR_COMP_LIST_GET", Length=1, Length2=2)]
    [System.SerializableAttribute()]
    public class RSZX_EPAR_COMP_LIST_GET : SAPStructure {
        
        private string _DUMMY;
        
        [RfcFieldAttribute(AbapName="DUMMY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("DUMMY")]
        public string DUMMY {
            get {
                return this._DUMMY;
            }
            set {
                // Assigned without checks; a value longer than one character is not caught here.
                this._DUMMY = value;
            }
        }
    }
}
