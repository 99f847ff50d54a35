/*
 * Holds one row of the SAP structure W3HTML: a single LINE string of 255 bytes in the first layout
 * and 510 in the second.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  [RfcStructureAttribute(AbapName = "W3HTML", Length = 255, Length2 = 510)]
  public class W3HTML : SAPStructure {

    private string _LINE;

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="LINE", Length=255, Length2=510, Offset=0, Offset2=0, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string LINE {
      get {
        return this._LINE;
      }
      set {
        this._LINE = value;
      }
    }
  }
}
