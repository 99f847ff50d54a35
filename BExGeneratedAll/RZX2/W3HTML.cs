/*
 * Maps W3HTML, a single 255-character LINE field, so a W3HTMLTable holds text as consecutive rows
 * of at most 255 characters each.
 */
using System.Xml.Serialization;
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[RfcStructure(AbapName="W3HTML", Length=255, Length2=510)]
	[Serializable()]
	public class W3HTML: SAPStructure
	{
		private string _LINE;

		[XmlElement("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[RfcField(AbapName="LINE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=0, Offset2=0)]
		public string LINE
		{
			get { return _LINE; }
			set { _LINE = value; }
		}
	}
}
