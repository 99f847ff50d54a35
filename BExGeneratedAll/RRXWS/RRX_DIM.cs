/*
 * Describes one flat record that the SAP .NET Connector maps to and from the ABAP structure
 * RRX_DIM, and that XmlSerializer can also write as XML. Each public property wraps one private
 * field and carries two mappings: an RfcField attribute with its ABAP name, RFC type, byte length
 * and byte offset, and an XmlElement attribute with its element name. Two byte layouts are given
 * side by side, Length/Offset and Length2/Offset2. In the second layout every CHAR and NUM width
 * is doubled, while the two INT fields stay at four bytes. The accessors store and return values
 * as given, with no checks, trimming or conversion.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  /// <summary>
  /// Serializable lets an instance go through .NET binary serialization as well as XML. Length and
  /// Length2 are the record sizes in the two layouts. The 1016 bytes are 1007 bytes of CHAR and NUM
  /// fields, 8 bytes for the two INT fields and 1 padding byte. Doubling the 1007 and adding 8 plus
  /// 2 padding bytes gives 2014 + 8 + 2 = 2024.
  /// </summary>
  [Serializable()]
  [RfcStructure(AbapName="RRX_DIM", Length=1016, Length2=2024)]
  public class RRX_DIM : SAPStructure {
    /// <summary>
    /// Each field's Offset is the previous field's Offset plus its Length, with no gaps except
    /// before the INT fields further down. This field starts the record at 0 in both layouts. If
    /// any width changes, every later Offset, every later Offset2 and both structure lengths on the
    /// class must move by the same amount.
    /// </summary>
    private string _IOBJNM;
    /// <summary>
    /// A CHAR of Length 30 takes 60 bytes in the second layout, which is why the next field starts
    /// at 30 and at 60.
    /// </summary>
    [RfcField(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
    [XmlElement("IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string IOBJNM {
      get { return _IOBJNM; }
      set { _IOBJNM = value; }
    }
    /// <summary>
    /// The attribute lines appear in either order across properties, and the order has no effect on
    /// either mapping.
    /// </summary>
    private string _IOBJTXT;
    /// <summary>
    /// Form Unqualified makes XmlSerializer write the element name without a namespace prefix, even
    /// when an enclosing element carries a namespace.
    /// </summary>
    [XmlElement("IOBJTXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="IOBJTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
    public string IOBJTXT {
      get { return _IOBJTXT; }
      set { _IOBJTXT = value; }
    }
    /// <summary>
    /// One-character fields like this one take a single byte, or two in the second layout. So the
    /// next three fields sit at 90, 91 and 92, or at 180, 182 and 184.
    /// </summary>
    private string _SUMABLE;
    [XmlElement("SUMABLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="SUMABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=90, Offset2=180)]
    public string SUMABLE {
      get { return _SUMABLE; }
      set { _SUMABLE = value; }
    }
    private string _IS_STRUCTURE;
    [RfcField(AbapName="IS_STRUCTURE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=91, Offset2=182)]
    [XmlElement("IS_STRUCTURE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string IS_STRUCTURE {
      get { return _IS_STRUCTURE; }
      set { _IS_STRUCTURE = value; }
    }
    private string _AXIS;
    [XmlElement("AXIS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="AXIS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=92, Offset2=184)]
    public string AXIS {
      get { return _AXIS; }
      set { _AXIS = value; }
    }
    /// <summary>
    /// RFCTYPE_NUM is still exposed as a string holding up to four digit characters. Any conversion
    /// to or from a number is left to the caller. Its 4 bytes push the next field from 93 to 97,
    /// and from 186 to 194.
    /// </summary>
    private string _POSIT;
    [XmlElement("POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=93, Offset2=186)]
    public string POSIT {
      get { return _POSIT; }
      set { _POSIT = value; }
    }
    /// <summary>
    /// At 70 characters this is the widest kind of CHAR field in the record. It occupies 97 to 166,
    /// so the next field begins at 167, and at 194 + 140 = 334 in the second layout.
    /// </summary>
    private string _CHAVL_EXT;
    [RfcField(AbapName="CHAVL_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=97, Offset2=194)]
    [XmlElement("CHAVL_EXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string CHAVL_EXT {
      get { return _CHAVL_EXT; }
      set { _CHAVL_EXT = value; }
    }
    private string _CHAVL_TXT;
    [XmlElement("CHAVL_TXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="CHAVL_TXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=167, Offset2=334)]
    public string CHAVL_TXT {
      get { return _CHAVL_TXT; }
      set { _CHAVL_TXT = value; }
    }
    /// <summary>
    /// Same 60-character width as the field before it. That field ends at 227 and this one ends at
    /// 287, or at 454 and 574 in the second layout.
    /// </summary>
    private string _CHAVL;
    [RfcField(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=227, Offset2=454)]
    [XmlElement("CHAVL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string CHAVL {
      get { return _CHAVL; }
      set { _CHAVL = value; }
    }
    private string _NODE_IOBJNM;
    [RfcField(AbapName="NODE_IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=287, Offset2=574)]
    [XmlElement("NODE_IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string NODE_IOBJNM {
      get { return _NODE_IOBJNM; }
      set { _NODE_IOBJNM = value; }
    }
    private string _CUMUL;
    [RfcField(AbapName="CUMUL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=317, Offset2=634)]
    [XmlElement("CUMUL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string CUMUL {
      get { return _CUMUL; }
      set { _CUMUL = value; }
    }
    private string _PLEVEL;
    [RfcField(AbapName="PLEVEL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=318, Offset2=636)]
    [XmlElement("PLEVEL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string PLEVEL {
      get { return _PLEVEL; }
      set { _PLEVEL = value; }
    }
    private string _NOSUMS;
    [XmlElement("NOSUMS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="NOSUMS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=319, Offset2=638)]
    public string NOSUMS {
      get { return _NOSUMS; }
      set { _NOSUMS = value; }
    }
    private string _IOBJPRSNT;
    [XmlElement("IOBJPRSNT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=320, Offset2=640)]
    public string IOBJPRSNT {
      get { return _IOBJPRSNT; }
      set { _IOBJPRSNT = value; }
    }
    /// <summary>
    /// A two-digit NUM field at 321. It ends at 323, where the next one-character field starts, and
    /// at 642 + 4 = 646 in the second layout.
    /// </summary>
    private string _STRT_LVL;
    [RfcField(AbapName="STRT_LVL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=321, Offset2=642)]
    [XmlElement("STRT_LVL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string STRT_LVL {
      get { return _STRT_LVL; }
      set { _STRT_LVL = value; }
    }
    private string _HRY_ACTIVE;
    [RfcField(AbapName="HRY_ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=323, Offset2=646)]
    [XmlElement("HRY_ACTIVE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HRY_ACTIVE {
      get { return _HRY_ACTIVE; }
      set { _HRY_ACTIVE = value; }
    }
    private string _HIENM;
    [XmlElement("HIENM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="HIENM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=324, Offset2=648)]
    public string HIENM {
      get { return _HIENM; }
      set { _HIENM = value; }
    }
    /// <summary>
    /// This 25-character field and the next one use the same width back to back. They span 354 to
    /// 403 in the first layout and 708 to 807 in the second.
    /// </summary>
    private string _VERSION;
    [RfcField(AbapName="VERSION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=354, Offset2=708)]
    [XmlElement("VERSION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string VERSION {
      get { return _VERSION; }
      set { _VERSION = value; }
    }
    private string _DATETO;
    [XmlElement("DATETO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="DATETO", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=379, Offset2=758)]
    public string DATETO {
      get { return _DATETO; }
      set { _DATETO = value; }
    }
    private string _S_TYP;
    [RfcField(AbapName="S_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=404, Offset2=808)]
    [XmlElement("S_TYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string S_TYP {
      get { return _S_TYP; }
      set { _S_TYP = value; }
    }
    /// <summary>
    /// The S_ fields come as type, object, direction and two 25-character fields. The HS_ group
    /// further down repeats the same widths: 1, 30, 1, 25 and 25, or 82 bytes. So HS_TYP at 486
    /// lies exactly 82 bytes after S_TYP at 404.
    /// </summary>
    private string _S_OBJ;
    [RfcField(AbapName="S_OBJ", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=405, Offset2=810)]
    [XmlElement("S_OBJ", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string S_OBJ {
      get { return _S_OBJ; }
      set { _S_OBJ = value; }
    }
    private string _S_DIR;
    [XmlElement("S_DIR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="S_DIR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=435, Offset2=870)]
    public string S_DIR {
      get { return _S_DIR; }
      set { _S_DIR = value; }
    }
    private string _S_ELTUID1;
    [RfcField(AbapName="S_ELTUID1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=436, Offset2=872)]
    [XmlElement("S_ELTUID1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string S_ELTUID1 {
      get { return _S_ELTUID1; }
      set { _S_ELTUID1 = value; }
    }
    private string _S_ELTUID2;
    [RfcField(AbapName="S_ELTUID2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=461, Offset2=922)]
    [XmlElement("S_ELTUID2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string S_ELTUID2 {
      get { return _S_ELTUID2; }
      set { _S_ELTUID2 = value; }
    }
    private string _HS_TYP;
    [RfcField(AbapName="HS_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=486, Offset2=972)]
    [XmlElement("HS_TYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HS_TYP {
      get { return _HS_TYP; }
      set { _HS_TYP = value; }
    }
    private string _HS_OBJ;
    [XmlElement("HS_OBJ", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="HS_OBJ", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=487, Offset2=974)]
    public string HS_OBJ {
      get { return _HS_OBJ; }
      set { _HS_OBJ = value; }
    }
    private string _HS_DIR;
    [RfcField(AbapName="HS_DIR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=517, Offset2=1034)]
    [XmlElement("HS_DIR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HS_DIR {
      get { return _HS_DIR; }
      set { _HS_DIR = value; }
    }
    private string _HS_ELTUID1;
    [RfcField(AbapName="HS_ELTUID1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=518, Offset2=1036)]
    [XmlElement("HS_ELTUID1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HS_ELTUID1 {
      get { return _HS_ELTUID1; }
      set { _HS_ELTUID1 = value; }
    }
    private string _HS_ELTUID2;
    [RfcField(AbapName="HS_ELTUID2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=543, Offset2=1086)]
    [XmlElement("HS_ELTUID2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HS_ELTUID2 {
      get { return _HS_ELTUID2; }
      set { _HS_ELTUID2 = value; }
    }
    private string _HPLEVEL;
    [XmlElement("HPLEVEL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="HPLEVEL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=568, Offset2=1136)]
    public string HPLEVEL {
      get { return _HPLEVEL; }
      set { _HPLEVEL = value; }
    }
    /// <summary>
    /// An eight-digit NUM held as text, not as an integer. It occupies 569 to 576, or 16 bytes from
    /// 1138 in the second layout, so the next field begins at 577 and 1154.
    /// </summary>
    private string _NODEID;
    [RfcField(AbapName="NODEID", RfcType=RFCTYPE.RFCTYPE_NUM, Length=8, Length2=16, Offset=569, Offset2=1138)]
    [XmlElement("NODEID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string NODEID {
      get { return _NODEID; }
      set { _NODEID = value; }
    }
    private string _COND_NR;
    [XmlElement("COND_NR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="COND_NR", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=577, Offset2=1154)]
    public string COND_NR {
      get { return _COND_NR; }
      set { _COND_NR = value; }
    }
    private string _CONTAINS_KYF;
    [RfcField(AbapName="CONTAINS_KYF", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=581, Offset2=1162)]
    [XmlElement("CONTAINS_KYF", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string CONTAINS_KYF {
      get { return _CONTAINS_KYF; }
      set { _CONTAINS_KYF = value; }
    }
    /// <summary>
    /// Even a one-digit NUM doubles to two bytes in the second layout, as with GISTP here at 582
    /// and 1164.
    /// </summary>
    private string _GISTP;
    [RfcField(AbapName="GISTP", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=582, Offset2=1164)]
    [XmlElement("GISTP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string GISTP {
      get { return _GISTP; }
      set { _GISTP = value; }
    }
    private string _GISATTRINM;
    [RfcField(AbapName="GISATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=583, Offset2=1166)]
    [XmlElement("GISATTRINM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string GISATTRINM {
      get { return _GISATTRINM; }
      set { _GISATTRINM = value; }
    }
    private string _ACTIVE_SELECTION;
    [XmlElement("ACTIVE_SELECTION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="ACTIVE_SELECTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=613, Offset2=1226)]
    public string ACTIVE_SELECTION {
      get { return _ACTIVE_SELECTION; }
      set { _ACTIVE_SELECTION = value; }
    }
    private string _ACTIVE_CONDITION;
    [XmlElement("ACTIVE_CONDITION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="ACTIVE_CONDITION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=614, Offset2=1228)]
    public string ACTIVE_CONDITION {
      get { return _ACTIVE_CONDITION; }
      set { _ACTIVE_CONDITION = value; }
    }
    private string _HRY_NODE_POSIT;
    [RfcField(AbapName="HRY_NODE_POSIT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=615, Offset2=1230)]
    [XmlElement("HRY_NODE_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string HRY_NODE_POSIT {
      get { return _HRY_NODE_POSIT; }
      set { _HRY_NODE_POSIT = value; }
    }
    /// <summary>
    /// This field and the next two are one-digit NUM values kept as strings. They sit at
    /// consecutive offsets 616, 617 and 618, or 1232, 1234 and 1236.
    /// </summary>
    private string _HIENMFLAG;
    [XmlElement("HIENMFLAG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="HIENMFLAG", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=616, Offset2=1232)]
    public string HIENMFLAG {
      get { return _HIENMFLAG; }
      set { _HIENMFLAG = value; }
    }
    private string _VERSIONFLAG;
    [XmlElement("VERSIONFLAG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="VERSIONFLAG", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=617, Offset2=1234)]
    public string VERSIONFLAG {
      get { return _VERSIONFLAG; }
      set { _VERSIONFLAG = value; }
    }
    private string _DATETOFLAG;
    [RfcField(AbapName="DATETOFLAG", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=618, Offset2=1236)]
    [XmlElement("DATETOFLAG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string DATETOFLAG {
      get { return _DATETOFLAG; }
      set { _DATETOFLAG = value; }
    }
    /// <summary>
    /// RFCTYPE_INT is a real int, so it defaults to 0 rather than null, and its Length stays 4 in
    /// both layouts. It starts at 620, not 619, and at 1240, not 1238. The one and two padding
    /// bytes left after the previous field put it on a four-byte boundary in each layout.
    /// </summary>
    private int _FLAT_POSIT;
    [RfcField(AbapName="FLAT_POSIT", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=620, Offset2=1240)]
    [XmlElement("FLAT_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public int FLAT_POSIT {
      get { return _FLAT_POSIT; }
      set { _FLAT_POSIT = value; }
    }
    /// <summary>
    /// Follows the previous INT directly at 624 and 1244, already four-byte aligned. After it the
    /// one-character fields resume at 628 and 1248 with no further padding.
    /// </summary>
    private int _FLAT_S_POSIT;
    [XmlElement("FLAT_S_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="FLAT_S_POSIT", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=624, Offset2=1244)]
    public int FLAT_S_POSIT {
      get { return _FLAT_S_POSIT; }
      set { _FLAT_S_POSIT = value; }
    }
    /// <summary>
    /// Four one-character fields follow from 628 to 631, or from 1248 to 1254. SPOC then takes 632,
    /// and the 25-character ELTUID begins at 633.
    /// </summary>
    private string _FLAT_S_TYP;
    [RfcField(AbapName="FLAT_S_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=628, Offset2=1248)]
    [XmlElement("FLAT_S_TYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string FLAT_S_TYP {
      get { return _FLAT_S_TYP; }
      set { _FLAT_S_TYP = value; }
    }
    private string _FLAT_S_DIR;
    [RfcField(AbapName="FLAT_S_DIR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=629, Offset2=1250)]
    [XmlElement("FLAT_S_DIR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string FLAT_S_DIR {
      get { return _FLAT_S_DIR; }
      set { _FLAT_S_DIR = value; }
    }
    private string _ALEAFNODSP;
    [RfcField(AbapName="ALEAFNODSP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=630, Offset2=1252)]
    [XmlElement("ALEAFNODSP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string ALEAFNODSP {
      get { return _ALEAFNODSP; }
      set { _ALEAFNODSP = value; }
    }
    private string _ALEAFNODCH;
    [XmlElement("ALEAFNODCH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="ALEAFNODCH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=631, Offset2=1254)]
    public string ALEAFNODCH {
      get { return _ALEAFNODCH; }
      set { _ALEAFNODCH = value; }
    }
    private string _SPOC;
    [XmlElement("SPOC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="SPOC", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=632, Offset2=1256)]
    public string SPOC {
      get { return _SPOC; }
      set { _SPOC = value; }
    }
    private string _ELTUID;
    [RfcField(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=633, Offset2=1258)]
    [XmlElement("ELTUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string ELTUID {
      get { return _ELTUID; }
      set { _ELTUID = value; }
    }
    /// <summary>
    /// The first of five consecutive 70-character fields, at 658, 728, 798, 868 and 938. Each sits
    /// 70 bytes after the previous one, and 140 bytes after it in the second layout, from 1308 to
    /// 1868.
    /// </summary>
    private string _MA_S_OBJ;
    [XmlElement("MA_S_OBJ", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MA_S_OBJ", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=658, Offset2=1308)]
    public string MA_S_OBJ {
      get { return _MA_S_OBJ; }
      set { _MA_S_OBJ = value; }
    }
    private string _FLAG2;
    [XmlElement("FLAG2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="FLAG2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=728, Offset2=1448)]
    public string FLAG2 {
      get { return _FLAG2; }
      set { _FLAG2 = value; }
    }
    private string _THJT;
    [XmlElement("THJT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="THJT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=798, Offset2=1588)]
    public string THJT {
      get { return _THJT; }
      set { _THJT = value; }
    }
    private string _FLAG4;
    [XmlElement("FLAG4", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="FLAG4", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=868, Offset2=1728)]
    public string FLAG4 {
      get { return _FLAG4; }
      set { _FLAG4 = value; }
    }
    private string _MA_S_DIR;
    [XmlElement("MA_S_DIR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MA_S_DIR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=938, Offset2=1868)]
    public string MA_S_DIR {
      get { return _MA_S_DIR; }
      set { _MA_S_DIR = value; }
    }
    /// <summary>
    /// Comes straight after the last 70-character field, which ends at 938 + 70 = 1008, or at 1868
    /// + 140 = 2008.
    /// </summary>
    private string _MA_ACTIVE;
    [RfcField(AbapName="MA_ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1008, Offset2=2008)]
    [XmlElement("MA_ACTIVE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string MA_ACTIVE {
      get { return _MA_ACTIVE; }
      set { _MA_ACTIVE = value; }
    }
    /// <summary>
    /// A four-digit NUM like POSIT, at 1009 to 1012, or 2010 to 2017 in the second layout.
    /// </summary>
    private string _MA_POSIT;
    [XmlElement("MA_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MA_POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=1009, Offset2=2010)]
    public string MA_POSIT {
      get { return _MA_POSIT; }
      set { _MA_POSIT = value; }
    }
    private string _SELECTION_TYPE;
    [RfcField(AbapName="SELECTION_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1013, Offset2=2018)]
    [XmlElement("SELECTION_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string SELECTION_TYPE {
      get { return _SELECTION_TYPE; }
      set { _SELECTION_TYPE = value; }
    }
    private string _MA_IOBJPRSNT;
    [XmlElement("MA_IOBJPRSNT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [RfcField(AbapName="MA_IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1014, Offset2=2020)]
    public string MA_IOBJPRSNT {
      get { return _MA_IOBJPRSNT; }
      set { _MA_IOBJPRSNT = value; }
    }
    /// <summary>
    /// The last field ends at 1015 + 1 = 1016 and at 2022 + 2 = 2024. These match the class Length
    /// and Length2 exactly. Appending a field means raising both structure lengths by its widths in
    /// each layout.
    /// </summary>
    private string _MA_S_TYP;
    [RfcField(AbapName="MA_S_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1015, Offset2=2022)]
    [XmlElement("MA_S_TYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string MA_S_TYP {
      get { return _MA_S_TYP; }
      set { _MA_S_TYP = value; }
    }
  }
}
