/*
 * Maps the one-field ABAP structure RSZX_ATTRINM, a single 30-character ATTRINM at offset 0, so
 * the structure Length of 30 and Length2 of 60 equal that field's own lengths.
 */
namespace dramevel.bi.et.Communication.RZX0{
    using System.Xml.Serialization;
    using SAP.Connector;
    using dramevel.bi.et.Communication;
    
    
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_ATTRINM", Length=30, Length2=60)]
    [System.SerializableAttribute()]
    public class RSZX_ATTRINM : SAPStructure {
        
        private string _ATTRINM;
        
        [RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("ATTRINM")]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                // Stored as given, with no check against the 30 characters.
                this._ATTRINM = value;
            }
        }
    }
}
