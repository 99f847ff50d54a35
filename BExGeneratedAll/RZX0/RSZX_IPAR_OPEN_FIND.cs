/*
 * Maps the RSZX_IPAR_OPEN_FIND RFC structure as five string properties whose attributes fix each
 * field's RFC type, width and position in a 136-character record. The fields are packed end to
 * end: 2 + 60 + 1 + 1 + 72 = 136. Every Length2 and Offset2 is exactly twice the matching Length
 * and Offset.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_OPEN_FIND", Length = 136, Length2 = 272)]
	public class RSZX_IPAR_OPEN_FIND : SAPStructure
	{
		private       string _REQUESTED_TREE;
		private       string _SEARCH_STRING;
		private       string _SEARCH_IN_TEXT;
		private       string _SEARCH_IN_TECHNAME;
		private       string _SUBTREE_FILTER;
		[RfcField(AbapName = "REQUESTED_TREE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 0, Offset2 = 0)]
		[XmlElement("REQUESTED_--5fTREE")]
		public string REQUESTED_TREE {
			get { return _REQUESTED_TREE; }
			set { _REQUESTED_TREE = value; }
		}
		/// <summary>
		/// SEARCH_STRING starts right after the two-digit tree number, at offset 2 (4 in the
		/// doubled layout), and spans 60 characters, ending at 62.
		/// </summary>
		[RfcField(AbapName = "SEARCH_STRING", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 2, Offset2 = 4)]
		[XmlElement("SEARCH_--5fSTRING")]
		public string SEARCH_STRING {
			get { return _SEARCH_STRING; }
			set { _SEARCH_STRING = value; }
		}
		[RfcField(AbapName = "SEARCH_IN_TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 62, Offset2 = 124)]
		[XmlElement("SEARCH_--5fIN_--5fTEXT")]
		public string SEARCH_IN_TEXT {
			get { return _SEARCH_IN_TEXT; }
			set { _SEARCH_IN_TEXT = value; }
		}
		[RfcField(AbapName = "SEARCH_IN_TECHNAME", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 63, Offset2 = 126)]
		[XmlElement("SEARCH_--5fIN_--5fTECHNAME")]
		public string SEARCH_IN_TECHNAME {
			get { return _SEARCH_IN_TECHNAME; }
			set { _SEARCH_IN_TECHNAME = value; }
		}
		/// <summary>
		/// SUBTREE_FILTER begins at 64 because the two one-character flags before it occupy offsets
		/// 62 and 63.
		/// </summary>
		[RfcField(AbapName = "SUBTREE_FILTER", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 72, Length2 = 144, Offset = 64, Offset2 = 128)]
		[XmlElement("SUBTREE_--5fFILTER")]
		public string SUBTREE_FILTER {
			get { return _SUBTREE_FILTER; }
			set { _SUBTREE_FILTER = value; }
		}
		public RSZX_IPAR_OPEN_FIND()
		{
		}
	}
}
