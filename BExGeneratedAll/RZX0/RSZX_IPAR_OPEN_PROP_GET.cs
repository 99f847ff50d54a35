/*
 * Maps the RSZX_IPAR_OPEN_PROP_GET RFC structure: a two-digit numeric REQUESTED_TREE at offset 0,
 * then a 72-character SUBTREE_FILTER at offset 2. The record is 74 characters wide, or 148 in the
 * doubled layout.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	[RfcStructure(AbapName = "RSZX_IPAR_OPEN_PROP_GET", Length = 74, Length2 = 148)]
	public class RSZX_IPAR_OPEN_PROP_GET : SAPStructure
	{
		private       string _REQUESTED_TREE;
		private       string _SUBTREE_FILTER;
		[RfcField(AbapName = "REQUESTED_TREE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 0, Offset2 = 0)]
		[XmlElement("REQUESTED_--5fTREE")]
		public string REQUESTED_TREE {
			get { return _REQUESTED_TREE; }
			set { _REQUESTED_TREE = value; }
		}
		/// <summary>
		/// SUBTREE_FILTER's offset of 2 (4 doubled) is the width of REQUESTED_TREE, which it
		/// directly follows.
		/// </summary>
		[RfcField(AbapName = "SUBTREE_FILTER", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 72, Length2 = 144, Offset = 2, Offset2 = 4)]
		[XmlElement("SUBTREE_--5fFILTER")]
		public string SUBTREE_FILTER {
			get { return _SUBTREE_FILTER; }
			set { _SUBTREE_FILTER = value; }
		}
		public RSZX_IPAR_OPEN_PROP_GET()
		{
		}
	}
}
