/*
 * Maps an ABAP structure whose only content is the one-character field DUMMY, for RFC transfer and
 * XML serialization.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    
    
    /// <summary>
    /// Its size is that single character: 1 byte, or 2 in the doubled layout.
    /// </summary>
    [RfcStructure(AbapName="RSDT_EPAR_OBJSET", Length=1, Length2=2)]
    [Serializable()]
    public class RSDT_EPAR_OBJSET : SAPStructure {
        
        private string _DUMMY;
        
        [RfcField(AbapName="DUMMY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [XmlElementAttribute("DUMMY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DUMMY {
            get {
                return this._DUMMY;
            }
            set {
                this._DUMMY = value;
            }
        }
    }
}
