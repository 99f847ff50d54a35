/*
 * Carries one row of the SAP structure RSZWMD_X_ITEMPARAM: eighteen fields, all strings except the
 * INT DISPLAYORDER. Each property has an RfcField attribute giving its ABAP name, type and two
 * byte layouts, Length/Offset and Length2/Offset2. In the second layout every CHAR or NUM field
 * takes twice its first-layout length, while the single INT stays four bytes. The offsets chain
 * end to end, so changing one field's length shifts every later offset and the structure totals.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  /// <summary>
  /// The totals check out against the last field. DESCRIPTION ends at 463 + 255 = 718 and at 918 +
  /// 510 = 1428. Length is 720, two bytes past that end, which makes it a multiple of four; Length2
  /// = 1428 already is one.
  /// </summary>
  [Serializable()]
  [RfcStructureAttribute(AbapName = "RSZWMD_X_ITEMPARAM", Length = 720, Length2 = 1428)]
  public class RSZWMD_X_ITEMPARAM : SAPStructure {

    private string _NAMESPACEPREFIX;
    private string _MDITEMNAME;
    private string _VERSION;
    private string _PARAMNAME;
    private string _MANDATORY;
    /// <summary>
    /// The only int field; it stays 0 until set, whereas the string fields stay null.
    /// </summary>
    private int _DISPLAYORDER;
    private string _PARAMTYPE;
    private string _PARAMCAT;
    private string _CHR_MAX_LEN;
    private string _F4TYPE;
    private string _F4DOMAIN;
    private string _F1HELP;
    private string _OD_TYPE;
    private string _NOROOT;
    private string _VALUE;
    private string _GROUPNAME;
    private string _CAPTION;
    private string _DESCRIPTION;

    /// <summary>
    /// Unqualified form writes each element name without a namespace prefix when the object is
    /// XML-serialized, and every property here uses it.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="NAMESPACEPREFIX", Length=2, Length2=4, Offset=0, Offset2=0, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string NAMESPACEPREFIX {
      get {
        return this._NAMESPACEPREFIX;
      }
      set {
        this._NAMESPACEPREFIX = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MDITEMNAME", Length=30, Length2=60, Offset=2, Offset2=4, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string MDITEMNAME {
      get {
        return this._MDITEMNAME;
      }
      set {
        this._MDITEMNAME = value;
      }
    }
    /// <summary>
    /// A NUM field held as a string, so its three digits travel as text and leading zeros survive.
    /// In the second layout it spans 6 bytes, from 64 to 70.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VERSION", Length=3, Length2=6, Offset=32, Offset2=64, RfcType=RFCTYPE.RFCTYPE_NUM)]
    public string VERSION {
      get {
        return this._VERSION;
      }
      set {
        this._VERSION = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="PARAMNAME", Length=30, Length2=60, Offset=35, Offset2=70, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string PARAMNAME {
      get {
        return this._PARAMNAME;
      }
      set {
        this._PARAMNAME = value;
      }
    }

    /// <summary>
    /// One character, occupying 65 to 66 in the first layout; after it, two bytes stay unused
    /// before DISPLAYORDER.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MANDATORY", Length=1, Length2=2, Offset=65, Offset2=130, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string MANDATORY {
      get {
        return this._MANDATORY;
      }
      set {
        this._MANDATORY = value;
      }
    }

    /// <summary>
    /// Starts at 68, not 66, leaving a two-byte gap so the INT sits on a multiple of four. In the
    /// second layout 130 + 2 = 132 already is one, so no gap appears there.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="DISPLAYORDER", Length=4, Length2=4, Offset=68, Offset2=132, RfcType=RFCTYPE.RFCTYPE_INT)]
    public int DISPLAYORDER {
      get {
        return this._DISPLAYORDER;
      }
      set {
        this._DISPLAYORDER = value;
      }
    }

    /// <summary>
    /// Follows the INT directly: 68 + 4 = 72 and 132 + 4 = 136.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="PARAMTYPE", Length=10, Length2=20, Offset=72, Offset2=136, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string PARAMTYPE {
      get {
        return this._PARAMTYPE;
      }
      set {
        this._PARAMTYPE = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="PARAMCAT", Length=2, Length2=4, Offset=82, Offset2=156, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string PARAMCAT {
      get {
        return this._PARAMCAT;
      }
      set {
        this._PARAMCAT = value;
      }
    }

    /// <summary>
    /// Three-character NUM held as text; the property does no range or digit check.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="CHR_MAX_LEN", Length=3, Length2=6, Offset=84, Offset2=160, RfcType=RFCTYPE.RFCTYPE_NUM)]
    public string CHR_MAX_LEN {
      get {
        return this._CHR_MAX_LEN;
      }
      set {
        this._CHR_MAX_LEN = value;
      }
    }
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="F4TYPE", Length=2, Length2=4, Offset=87, Offset2=166, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string F4TYPE {
      get {
        return this._F4TYPE;
      }
      set {
        this._F4TYPE = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="F4DOMAIN", Length=30, Length2=60, Offset=89, Offset2=170, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string F4DOMAIN {
      get {
        return this._F4DOMAIN;
      }
      set {
        this._F4DOMAIN = value;
      }
    }

    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="F1HELP", Length=1, Length2=2, Offset=119, Offset2=230, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string F1HELP {
      get {
        return this._F1HELP;
      }
      set {
        this._F1HELP = value;
      }
    }
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="OD_TYPE", Length=2, Length2=4, Offset=120, Offset2=232, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string OD_TYPE {
      get {
        return this._OD_TYPE;
      }
      set {
        this._OD_TYPE = value;
      }
    }
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="NOROOT", Length=1, Length2=2, Offset=122, Offset2=236, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string NOROOT {
      get {
        return this._NOROOT;
      }
      set {
        this._NOROOT = value;
      }
    }
    /// <summary>
    /// The longest field after DESCRIPTION, 250 characters running from 123 to 373. The setter
    /// stores longer strings unchanged.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VALUE", Length=250, Length2=500, Offset=123, Offset2=238, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string VALUE {
      get {
        return this._VALUE;
      }
      set {
        this._VALUE = value;
      }
    }
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="GROUPNAME", Length=30, Length2=60, Offset=373, Offset2=738, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string GROUPNAME {
      get {
        return this._GROUPNAME;
      }
      set {
        this._GROUPNAME = value;
      }
    }
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="CAPTION", Length=60, Length2=120, Offset=403, Offset2=798, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string CAPTION {
      get {
        return this._CAPTION;
      }
      set {
        this._CAPTION = value;
      }
    }

    /// <summary>
    /// The last field; its end, 718 or 1428, fixes the structure totals above.
    /// </summary>
    [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="DESCRIPTION", Length=255, Length2=510, Offset=463, Offset2=918, RfcType=RFCTYPE.RFCTYPE_CHAR)]
    public string DESCRIPTION {
      get {
        return this._DESCRIPTION;
      }
      set {
        this._DESCRIPTION = value;
      }
    }
  }
}
