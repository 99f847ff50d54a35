/*
 * Maps the RSZX_IPAR_VAL_GET RFC structure as nine string properties. Each has RfcField attributes
 * giving its RFC type, width and offset in a 78-character record, plus an XmlElement name for XML
 * serialization. The fields follow one another without gaps: 30 + 8 + 1 + 1 + 1 + 1 + 30 + 4 + 2 =
 * 78. Each Length2 and Offset2 is twice the single value.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_VAL_GET", Length = 78, Length2 = 156)]
	public class RSZX_IPAR_VAL_GET : SAPStructure
	{
		private       string _CHANM;
		private       string _DATE;
		private       string _READ_ALL_ATR;
		private       string _ONLY_AUTH;
		private       string _ONLY_FACTS;
		private       string _ONLY_INFOCUBE;
		private       string _INFOCUBE;
		private       string _HANDLE;
		private       string _CONTEXT;
		[RfcField(AbapName = "CHANM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
		[XmlElement("CHANM")]
		public string CHANM {
			get { return _CHANM; }
			set { _CHANM = value; }
		}
		/// <summary>
		/// DATE is typed RFCTYPE_DATE yet held as a plain eight-character string, so callers supply
		/// the text form. It starts at 30, where the 30-character CHANM ends.
		/// </summary>
		[RfcField(AbapName = "DATE", RfcType = RFCTYPE.RFCTYPE_DATE, Length = 8, Length2 = 16, Offset = 30, Offset2 = 60)]
		[XmlElement("DATE")]
		public string DATE {
			get { return _DATE; }
			set { _DATE = value; }
		}
		/// <summary>
		/// The four one-character fields READ_ALL_ATR, ONLY_AUTH, ONLY_FACTS and ONLY_INFOCUBE sit
		/// at offsets 38 to 41, directly after DATE.
		/// </summary>
		[RfcField(AbapName = "READ_ALL_ATR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 38, Offset2 = 76)]
		[XmlElement("READ_--5fALL_--5fATR")]
		public string READ_ALL_ATR {
			get { return _READ_ALL_ATR; }
			set { _READ_ALL_ATR = value; }
		}
		[RfcField(AbapName = "ONLY_AUTH", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 39, Offset2 = 78)]
		[XmlElement("ONLY_--5fAUTH")]
		public string ONLY_AUTH {
			get { return _ONLY_AUTH; }
			set { _ONLY_AUTH = value; }
		}
		[RfcField(AbapName = "ONLY_FACTS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 40, Offset2 = 80)]
		[XmlElement("ONLY_--5fFACTS")]
		public string ONLY_FACTS {
			get { return _ONLY_FACTS; }
			set { _ONLY_FACTS = value; }
		}
		[RfcField(AbapName = "ONLY_INFOCUBE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 41, Offset2 = 82)]
		[XmlElement("ONLY_--5fINFOCUBE")]
		public string ONLY_INFOCUBE {
			get { return _ONLY_INFOCUBE; }
			set { _ONLY_INFOCUBE = value; }
		}
		[RfcField(AbapName = "INFOCUBE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 42, Offset2 = 84)]
		[XmlElement("INFOCUBE")]
		public string INFOCUBE {
			get { return _INFOCUBE; }
			set { _INFOCUBE = value; }
		}
		/// <summary>
		/// HANDLE is four-digit numeric text at offset 72, after the 30-character INFOCUBE that
		/// starts at 42. CONTEXT follows at 76 and ends the record at 78.
		/// </summary>
		[RfcField(AbapName = "HANDLE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 72, Offset2 = 144)]
		[XmlElement("HANDLE")]
		public string HANDLE {
			get { return _HANDLE; }
			set { _HANDLE = value; }
		}
		[RfcField(AbapName = "CONTEXT", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 76, Offset2 = 152)]
		[XmlElement("CONTEXT")]
		public string CONTEXT {
			get { return _CONTEXT; }
			set { _CONTEXT = value; }
		}
		public RSZX_IPAR_VAL_GET()
		{
		}
	}
}
