/*
 * Maps the single-field RSZX_IPAR_UID_GET RFC structure: NUMBER is a 10-digit numeric field, held
 * as a string that keeps any leading zeros, and fills the whole 10-character (20 doubled) record.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_UID_GET", Length = 10, Length2 = 20)]
	public class RSZX_IPAR_UID_GET : SAPStructure
	{
		private       string _NUMBER;
		[RfcField(AbapName = "NUMBER", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 10, Length2 = 20, Offset = 0, Offset2 = 0)]
		[XmlElement("NUMBER")]
		public string NUMBER {
			get { return _NUMBER; }
			set { _NUMBER = value; }
		}
		public RSZX_IPAR_UID_GET()
		{
		}
	}
}
