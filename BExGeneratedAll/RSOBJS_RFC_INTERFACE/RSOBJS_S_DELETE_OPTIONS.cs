/*
 * Packs three one-position option fields at offsets 0, 1 and 2 into a 3-position structure, or 6
 * when doubled, for the connector to map to the named ABAP structure. Each property only stores
 * and returns its string, and the attributes carry the layout.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_DELETE_OPTIONS.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_DELETE_OPTIONS", Length = 3, Length2 = 6)]
	public class RSOBJS_S_DELETE_OPTIONS : SAP.Connector.SAPStructure
	{
		
		private string _CHECK_ONLY;
		
		private string _DELETE_IF_LOCKED;
		
		private string _DELETE_IF_USED;
		
		/// <summary>
		/// The attribute records one position. The setter below stores longer strings unchanged, so
		/// any limit on length is left to whatever reads the attribute.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHECK_ONLY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "CHECK_ONLY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
		public string CHECK_ONLY
		{
			get
			{
				return this._CHECK_ONLY;
			}
			set
			{
				this._CHECK_ONLY = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("DELETE_IF_LOCKED", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "DELETE_IF_LOCKED", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
		public string DELETE_IF_LOCKED
		{
			get
			{
				return this._DELETE_IF_LOCKED;
			}
			set
			{
				this._DELETE_IF_LOCKED = value;
			}
		}
		
		/// <summary>
		/// The last field ends at 2 + 1 = 3, the structure Length.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DELETE_IF_USED", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "DELETE_IF_USED", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 2, Offset2 = 4)]
		public string DELETE_IF_USED
		{
			get
			{
				return this._DELETE_IF_USED;
			}
			set
			{
				this._DELETE_IF_USED = value;
			}
		}
	}
}
