/*
 * Identifies one object to delete by three packed character fields mapped to the named ABAP
 * structure. OBJ_TYPE covers 0 to 3, OBJ_KEY 4 to 43 and OBJ_TECHNAME 44 to 73, for 74 positions,
 * or 148 doubled. Properties only store and return strings.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_DELETE_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_DELETE_RFC", Length = 74, Length2 = 148)]
	public class RSOBJS_S_DELETE_RFC : SAP.Connector.SAPStructure
	{
		
		private string _OBJ_TYPE;
		
		private string _OBJ_KEY;
		
		private string _OBJ_TECHNAME;
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 0, Offset2 = 0)]
		public string OBJ_TYPE
		{
			get
			{
				return this._OBJ_TYPE;
			}
			set
			{
				this._OBJ_TYPE = value;
			}
		}
		
		/// <summary>
		/// OBJ_KEY is 40 wide here, so OBJ_TECHNAME starts at 4 + 40 = 44.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 4, Offset2 = 8)]
		public string OBJ_KEY
		{
			get
			{
				return this._OBJ_KEY;
			}
			set
			{
				this._OBJ_KEY = value;
			}
		}
		
		/// <summary>
		/// 44 + 30 = 74 and 88 + 60 = 148 equal the two structure lengths.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TECHNAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TECHNAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 44, Offset2 = 88)]
		public string OBJ_TECHNAME
		{
			get
			{
				return this._OBJ_TECHNAME;
			}
			set
			{
				this._OBJ_TECHNAME = value;
			}
		}
	}
}
