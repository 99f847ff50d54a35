/*
 * Maps the two-field RSZX_IPAR_MMTEXT_GET RFC structure: LANGU is at offset 0 and SELTP at offset
 * 1, one character each, giving Length 2. The doubled Length2 and Offset2 values describe the same
 * layout at two bytes per character.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_MMTEXT_GET", Length = 2, Length2 = 4)]
	public class RSZX_IPAR_MMTEXT_GET : SAPStructure
	{
		private       string _LANGU;
		private       string _SELTP;
		[RfcField(AbapName = "LANGU", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
		[XmlElement("LANGU")]
		public string LANGU {
			get { return _LANGU; }
			set { _LANGU = value; }
		}
		[RfcField(AbapName = "SELTP", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
		[XmlElement("SELTP")]
		public string SELTP {
			get { return _SELTP; }
			set { _SELTP = value; }
		}
		public RSZX_IPAR_MMTEXT_GET()
		{
		}
	}
}
