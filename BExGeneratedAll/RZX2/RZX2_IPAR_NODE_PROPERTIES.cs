/*
 * Maps the ABAP structure RZX2_IPAR_NODE_PROPERTIES for RFC marshaling and XML serialization:
 * seven string fields laid end to end in a 410-character record. It shares the field names
 * SAP_GUID and URL with RZX2_EPAR_NODE_PROPERTIES, but at offsets 41 and 155 instead of 0 and 32.
 * The two layouts therefore differ, and a record of one cannot be read as the other.
 */
using System.Xml.Serialization;
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[RfcStructure(AbapName="RZX2_IPAR_NODE_PROPERTIES", Length=410, Length2=820)]
	[Serializable()]
	public class RZX2_IPAR_NODE_PROPERTIES: SAPStructure
	{
		private string _MODE;
		private string _ROLE;
		private string _NODE;
		private string _SAP_GUID;
		private string _TEXT;
		private string _OBJTYPE;
		private string _URL;

		[RfcField(AbapName="MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
		[XmlElement("MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MODE
		{
			get { return _MODE; }
			set { _MODE = value; }
		}
		[XmlElement("ROLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="ROLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=1, Offset2=2)]
		public string ROLE
		{
			get { return _ROLE; }
			set { _ROLE = value; }
		}
		/// <summary>
		/// NODE is numeric text ten characters wide, kept as a string. It begins at 31 because MODE
		/// takes offset 0 and ROLE the next 30.
		/// </summary>
		[RfcField(AbapName="NODE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=31, Offset2=62)]
		[XmlElement("NODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string NODE
		{
			get { return _NODE; }
			set { _NODE = value; }
		}
		[RfcField(AbapName="SAP_GUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=41, Offset2=82)]
		[XmlElement("SAP_GUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string SAP_GUID
		{
			get { return _SAP_GUID; }
			set { _SAP_GUID = value; }
		}
		[XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=80, Length2=160, Offset=73, Offset2=146)]
		public string TEXT
		{
			get { return _TEXT; }
			set { _TEXT = value; }
		}
		[RfcField(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=153, Offset2=306)]
		[XmlElement("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string OBJTYPE
		{
			get { return _OBJTYPE; }
			set { _OBJTYPE = value; }
		}
		/// <summary>
		/// URL runs from 155 for 255 characters and ends at 410, the structure's Length. The
		/// doubled column gives 310 plus 510, which is 820.
		/// </summary>
		[XmlElement("URL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="URL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=155, Offset2=310)]
		public string URL
		{
			get { return _URL; }
			set { _URL = value; }
		}
	}
}
