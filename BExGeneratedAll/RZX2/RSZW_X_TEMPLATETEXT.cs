/*
 * Maps the ABAP structure RSZW_X_TEMPLATETEXT onto a serializable object with five string
 * properties. Each RfcField attribute fixes a field's type, width and offset in the flat record,
 * with Offset2 and Length2 doubling those figures. Each XmlElement attribute names the field's
 * unqualified XML element.
 */
using System.Xml.Serialization;
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[RfcStructure(AbapName="RSZW_X_TEMPLATETEXT", Length=292, Length2=584)]
	[Serializable()]
	public class RSZW_X_TEMPLATETEXT: SAPStructure
	{
		private string _TMPLID;
		private string _LANGU;
		private string _TEXT_KEY;
		private string _TEXT_ORDNUMC;
		private string _TEXT;

		[XmlElement("TMPLID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="TMPLID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string TMPLID
		{
			get { return _TMPLID; }
			set { _TMPLID = value; }
		}
		[RfcField(AbapName="LANGU", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
		[XmlElement("LANGU", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string LANGU
		{
			get { return _LANGU; }
			set { _LANGU = value; }
		}
		[XmlElement("TEXT_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="TEXT_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=31, Offset2=62)]
		public string TEXT_KEY
		{
			get { return _TEXT_KEY; }
			set { _TEXT_KEY = value; }
		}
		/// <summary>
		/// TEXT_ORDNUMC is numeric text three characters wide, stored as a string. The offsets run
		/// TMPLID 0, LANGU 30, TEXT_KEY 31, this field 34 and TEXT 37.
		/// </summary>
		[XmlElement("TEXT_ORDNUMC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="TEXT_ORDNUMC", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=34, Offset2=68)]
		public string TEXT_ORDNUMC
		{
			get { return _TEXT_ORDNUMC; }
			set { _TEXT_ORDNUMC = value; }
		}
		/// <summary>
		/// TEXT starts at 37 and is 255 wide, so it ends at 292, the structure's Length.
		/// </summary>
		[XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=37, Offset2=74)]
		public string TEXT
		{
			get { return _TEXT; }
			set { _TEXT = value; }
		}
	}
}
