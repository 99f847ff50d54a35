/*
 * Maps the RSZX_IPAR_OPEN_TREE_GET RFC structure. It has a two-digit numeric REQUESTED_TREE and
 * two one-character fields, EXPAND_NO_CHILDREN and OPEN_MODE, followed by a 72-character
 * SUBTREE_FILTER. The sum 2 + 1 + 1 + 72 = 76 is the declared Length, and the doubled offsets 0,
 * 4, 6 and 8 give Length2 152.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_OPEN_TREE_GET", Length = 76, Length2 = 152)]
	public class RSZX_IPAR_OPEN_TREE_GET : SAPStructure
	{
		private       string _REQUESTED_TREE;
		private       string _EXPAND_NO_CHILDREN;
		private       string _OPEN_MODE;
		private       string _SUBTREE_FILTER;
		[RfcField(AbapName = "REQUESTED_TREE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 0, Offset2 = 0)]
		[XmlElement("REQUESTED_--5fTREE")]
		public string REQUESTED_TREE {
			get { return _REQUESTED_TREE; }
			set { _REQUESTED_TREE = value; }
		}
		[RfcField(AbapName = "EXPAND_NO_CHILDREN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 2, Offset2 = 4)]
		[XmlElement("EXPAND_--5fNO_--5fCHILDREN")]
		public string EXPAND_NO_CHILDREN {
			get { return _EXPAND_NO_CHILDREN; }
			set { _EXPAND_NO_CHILDREN = value; }
		}
		/// <summary>
		/// OPEN_MODE follows EXPAND_NO_CHILDREN at offset 3, so SUBTREE_FILTER moves to offset 4 (8
		/// doubled) instead of 2 as in RSZX_IPAR_OPEN_DELETE and RSZX_IPAR_OPEN_PROP_GET.
		/// </summary>
		[RfcField(AbapName = "OPEN_MODE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 3, Offset2 = 6)]
		[XmlElement("OPEN_--5fMODE")]
		public string OPEN_MODE {
			get { return _OPEN_MODE; }
			set { _OPEN_MODE = value; }
		}
		[RfcField(AbapName = "SUBTREE_FILTER", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 72, Length2 = 144, Offset = 4, Offset2 = 8)]
		[XmlElement("SUBTREE_--5fFILTER")]
		public string SUBTREE_FILTER {
			get { return _SUBTREE_FILTER; }
			set { _SUBTREE_FILTER = value; }
		}
		public RSZX_IPAR_OPEN_TREE_GET()
		{
		}
	}
}
