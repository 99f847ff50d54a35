/*
 * Wraps the single-field SAP structure RSZ_PUBL_MIME_VERSION, whose one field is a ten-digit NUM
 * VERSION kept as a string.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  /// <summary>
  /// One field starting at offset 0, so Length and Length2 equal its 10 and 20.
  /// </summary>
  [Serializable()]
  [RfcStructureAttribute(AbapName = "RSZ_PUBL_MIME_VERSION", Length = 10, Length2 = 20)]
  public class RSZ_PUBL_MIME_VERSION : SAPStructure {

    private string _VERSION;

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VERSION", Length=10, Length2=20, Offset=0, Offset2=0, RfcType=RFCTYPE.RFCTYPE_NUM)]
    public string VERSION {
      get {
        return this._VERSION;
      }
      set {
        this._VERSION = value;
      }
    }
  }
}
