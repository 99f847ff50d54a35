/*
 * Maps a two-field ABAP structure of one-character values, CHANGE_AUTH and DISPL_AUTH, for RFC
 * transfer and XML serialization.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    
    
    /// <summary>
    /// Length 2 covers the two one-byte fields at offsets 0 and 1. In the doubled layout each field
    /// takes 2 bytes, which gives offsets 0 and 2 and a total of 4.
    /// </summary>
    [RfcStructure(AbapName="RSDT_EPAR_OBJGET", Length=2, Length2=4)]
    [Serializable()]
    public class RSDT_EPAR_OBJGET : SAPStructure {
        
        private string _CHANGE_AUTH;
        
        private string _DISPL_AUTH;
        
        [RfcField(AbapName="CHANGE_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [XmlElementAttribute("CHANGE_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CHANGE_AUTH {
            get {
                return this._CHANGE_AUTH;
            }
            set {
                this._CHANGE_AUTH = value;
            }
        }
        
        [RfcField(AbapName="DISPL_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1, Offset2=2)]
        [XmlElementAttribute("DISPL_AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DISPL_AUTH {
            get {
                return this._DISPL_AUTH;
            }
            set {
                this._DISPL_AUTH = value;
            }
        }
    }
}
