/*
 * Maps the RSZX_IPAR_SHAPE_DOWNLOAD RFC structure: a 255-character DIRECTORY, a 40-character
 * IOBJNM and a one-character DELTA, packed to 255 + 40 + 1 = 296 characters.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_SHAPE_DOWNLOAD", Length = 296, Length2 = 592)]
	public class RSZX_IPAR_SHAPE_DOWNLOAD : SAPStructure
	{
		private       string _DIRECTORY;
		private       string _IOBJNM;
		private       string _DELTA;
		[RfcField(AbapName = "DIRECTORY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 255, Length2 = 510, Offset = 0, Offset2 = 0)]
		[XmlElement("DIRECTORY")]
		public string DIRECTORY {
			get { return _DIRECTORY; }
			set { _DIRECTORY = value; }
		}
		/// <summary>
		/// IOBJNM starts at 255, where DIRECTORY ends, and DELTA starts at 295, where IOBJNM ends.
		/// In the doubled layout these offsets become 510 and 590 within 592.
		/// </summary>
		[RfcField(AbapName = "IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 255, Offset2 = 510)]
		[XmlElement("IOBJNM")]
		public string IOBJNM {
			get { return _IOBJNM; }
			set { _IOBJNM = value; }
		}
		[RfcField(AbapName = "DELTA", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 295, Offset2 = 590)]
		[XmlElement("DELTA")]
		public string DELTA {
			get { return _DELTA; }
			set { _DELTA = value; }
		}
		public RSZX_IPAR_SHAPE_DOWNLOAD()
		{
		}
	}
}
