/*
 * Maps one row of the SAP structure RSWEBPUB_S_PARAMETER onto properties: two CHAR strings and one
 * INT. Each property is placed by the offsets in its RfcField attribute.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  /// <summary>
  /// Length2 doubles each CHAR field but keeps the INT at four bytes. That gives 60 + 500 + 4 =
  /// 564, against 30 + 250 + 4 = 284 for Length.
  /// </summary>
  [Serializable()]
  [RfcStructureAttribute(AbapName = "RSWEBPUB_S_PARAMETER", Length = 284, Length2 = 564)]
  public class RSWEBPUB_S_PARAMETER : SAPStructure {

    private string _PARAMETER;
    private string _VALUE;
    /// <summary>
    /// Stays 0 until set, while the two string fields stay null.
    /// </summary>
    private int _INDEX;

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="PARAMETER", Length=30, Length2=60, Offset=0, Offset2=0, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string PARAMETER {
      get {
        return this._PARAMETER;
      }
      set {
        this._PARAMETER = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VALUE", Length=250, Length2=500, Offset=30, Offset2=60, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string VALUE {
      get {
        return this._VALUE;
      }
      set {
        this._VALUE = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="INDEX", Length=4, Length2=4, Offset=280, Offset2=560, RfcType=RFCTYPE.RFCTYPE_INT)]
    public int INDEX {
      get {
        return this._INDEX;
      }
      set {
        this._INDEX = value;
      }
    }
  }
}
