/*
 * Carries one row of the SAP structure RSZ_PUBL_MIME_EXPORT: a 200-character FOLDER string, four
 * one-character fields and a ten-digit NUM VERSION. Each field has its RfcField position in two
 * byte layouts. The fields sit end to end with no gaps, since there is no INT among them, so the
 * totals are plain sums.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  /// <summary>
  /// 200 + 4 × 1 + 10 = 214 gives Length, and 400 + 4 × 2 + 20 = 428 gives Length2.
  /// </summary>
  [Serializable()]
  [RfcStructureAttribute(AbapName = "RSZ_PUBL_MIME_EXPORT", Length = 214, Length2 = 428)]
  public class RSZ_PUBL_MIME_EXPORT : SAPStructure {

    private string _FOLDER;
    private string _EXPORT_GIF;
    private string _EXPORT_SHEET_GIF;
    private string _EXPORT_TMP_GIF;
    private string _EXPORT_IMAGES;
    private string _VERSION;

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="FOLDER", Length=200, Length2=400, Offset=0, Offset2=0, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string FOLDER {
      get {
        return this._FOLDER;
      }
      set {
        this._FOLDER = value;
      }
    }

    /// <summary>
    /// Each single-character field takes two bytes in the second layout, so these four sit at 400,
    /// 402, 404 and 406 rather than at consecutive bytes.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="EXPORT_GIF", Length=1, Length2=2, Offset=200, Offset2=400, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string EXPORT_GIF {
      get {
        return this._EXPORT_GIF;
      }
      set {
        this._EXPORT_GIF = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="EXPORT_SHEET_GIF", Length=1, Length2=2, Offset=201, Offset2=402, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string EXPORT_SHEET_GIF {
      get {
        return this._EXPORT_SHEET_GIF;
      }
      set {
        this._EXPORT_SHEET_GIF = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="EXPORT_TMP_GIF", Length=1, Length2=2, Offset=202, Offset2=404, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string EXPORT_TMP_GIF {
      get {
        return this._EXPORT_TMP_GIF;
      }
      set {
        this._EXPORT_TMP_GIF = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="EXPORT_IMAGES", Length=1, Length2=2, Offset=203, Offset2=406, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string EXPORT_IMAGES {
      get {
        return this._EXPORT_IMAGES;
      }
      set {
        this._EXPORT_IMAGES = value;
      }
    }

    /// <summary>
    /// NUM held as a string of up to ten digits; nothing here checks that the text is numeric.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VERSION", Length=10, Length2=20, Offset=204, Offset2=408, RfcType=RFCTYPE.RFCTYPE_NUM)]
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
