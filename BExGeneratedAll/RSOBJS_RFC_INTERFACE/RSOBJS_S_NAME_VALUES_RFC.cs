/*
 * Pairs a 30-position NAME at offset 0 with a 60-position VALUE at 30, filling the 90-position
 * structure, or 180 doubled, that the connector maps to the named ABAP structure. Both properties
 * only store and return strings.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_NAME_VALUES_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_NAME_VALUES_RFC", Length = 90, Length2 = 180)]
	public class RSOBJS_S_NAME_VALUES_RFC : SAP.Connector.SAPStructure
	{
		
		private string _NAME;
		
		private string _VALUE;
		
		[System.Xml.Serialization.XmlElementAttribute("NAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "NAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
		public string NAME
		{
			get
			{
				return this._NAME;
			}
			set
			{
				this._NAME = value;
			}
		}
		
		/// <summary>
		/// 30 + 60 = 90 equals the structure Length, so no room is left after VALUE.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VALUE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "VALUE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 30, Offset2 = 60)]
		public string VALUE
		{
			get
			{
				return this._VALUE;
			}
			set
			{
				this._VALUE = value;
			}
		}
	}
}
