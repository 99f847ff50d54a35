/*
 * Maps the two-field ABAP structure RZX2_EPAR_NODE_PROPERTIES for RFC marshaling and XML
 * serialization: a 32-character SAP_GUID followed by a 255-character URL. URL starts at offset 32,
 * right after the GUID, so the record totals 287 characters, or 574 in the doubled layout.
 */
using System.Xml.Serialization;
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[RfcStructure(AbapName="RZX2_EPAR_NODE_PROPERTIES", Length=287, Length2=574)]
	[Serializable()]
	public class RZX2_EPAR_NODE_PROPERTIES: SAPStructure
	{
		private string _SAP_GUID;
		private string _URL;

		[XmlElement("SAP_GUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="SAP_GUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=0, Offset2=0)]
		public string SAP_GUID
		{
			get { return _SAP_GUID; }
			set { _SAP_GUID = value; }
		}
		[RfcField(AbapName="URL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=32, Offset2=64)]
		[XmlElement("URL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string URL
		{
			get { return _URL; }
			set { _URL = value; }
		}
	}
}
