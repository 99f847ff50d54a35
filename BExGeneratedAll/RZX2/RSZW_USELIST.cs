/*
 * Maps one row of the ABAP structure RSZW_USELIST onto a .NET object, so the SAP Connector can
 * marshal it over RFC and XmlSerializer can write it as XML. Each of the seven string properties
 * wraps one private field and carries two attributes. RfcField gives the field's ABAP type,
 * character width and offset in the flat record, and XmlElement gives its unqualified element
 * name. RSZW_USELISTTable holds rows of this type.
 */
using System.Xml.Serialization;
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	/// <summary>
	/// Length is the sum of the field widths laid end to end. Length2, and every Offset2 and
	/// Length2 below, is exactly twice the first figure, which fits a layout of two bytes per
	/// character.
	/// </summary>
	[RfcStructure(AbapName="RSZW_USELIST", Length=157, Length2=314)]
	[Serializable()]
	public class RSZW_USELIST: SAPStructure
	{
		private string _OBJID;
		private string _OBJTYPE;
		private string _REFTYPE;
		private string _REFOBJID;
		private string _REFOBJTYPE;
		private string _REFOBJTEXT;
		private string _REFOBJICON;

		[RfcField(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=0, Offset2=0)]
		[XmlElement("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string OBJID
		{
			get { return _OBJID; }
			set { _OBJID = value; }
		}
		[XmlElement("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=40, Offset2=80)]
		public string OBJTYPE
		{
			get { return _OBJTYPE; }
			set { _OBJTYPE = value; }
		}
		/// <summary>
		/// RFCTYPE_NUM is a digits-only text field, so it is still held as a string, three
		/// characters wide.
		/// </summary>
		[XmlElement("REFTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="REFTYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=42, Offset2=84)]
		public string REFTYPE
		{
			get { return _REFTYPE; }
			set { _REFTYPE = value; }
		}
		[RfcField(AbapName="REFOBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=45, Offset2=90)]
		[XmlElement("REFOBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string REFOBJID
		{
			get { return _REFOBJID; }
			set { _REFOBJID = value; }
		}
		[RfcField(AbapName="REFOBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=85, Offset2=170)]
		[XmlElement("REFOBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string REFOBJTYPE
		{
			get { return _REFOBJTYPE; }
			set { _REFOBJTYPE = value; }
		}
		[RfcField(AbapName="REFOBJTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=87, Offset2=174)]
		[XmlElement("REFOBJTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string REFOBJTEXT
		{
			get { return _REFOBJTEXT; }
			set { _REFOBJTEXT = value; }
		}
		/// <summary>
		/// This is the last field: offset 147 plus width 10 reaches 157, the structure's Length, so
		/// the fields run 0, 40, 42, 45, 85, 87, 147 with no gaps.
		/// </summary>
		[RfcField(AbapName="REFOBJICON", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=147, Offset2=294)]
		[XmlElement("REFOBJICON", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string REFOBJICON
		{
			get { return _REFOBJICON; }
			set { _REFOBJICON = value; }
		}
	}
}
