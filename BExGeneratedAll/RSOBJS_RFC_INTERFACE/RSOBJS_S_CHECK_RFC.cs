/*
 * Describes one object to be checked as five packed character fields mapped to the named ABAP
 * structure. A one-position CHECK_TYPE comes first and pushes OBJ_TYPE to offset 1, then the key,
 * technical name and text follow back to back up to 135 positions, or 270 with every length and
 * offset doubled. Properties only store and return strings.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_CHECK_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_CHECK_RFC", Length = 135, Length2 = 270)]
	public class RSOBJS_S_CHECK_RFC : SAP.Connector.SAPStructure
	{
		
		private string _CHECK_TYPE;
		
		private string _OBJ_TYPE;
		
		private string _OBJ_KEY;
		
		private string _OBJ_TECHNAME;
		
		private string _OBJ_TEXT;
		
		/// <summary>
		/// CHECK_TYPE at 0 is why OBJ_TYPE starts at 1 here, while most of the other structures in
		/// this namespace place OBJ_TYPE at 0.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHECK_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "CHECK_TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
		public string CHECK_TYPE
		{
			get
			{
				return this._CHECK_TYPE;
			}
			set
			{
				this._CHECK_TYPE = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 1, Offset2 = 2)]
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
		/// Offsets run OBJ_KEY 5 to 44, OBJ_TECHNAME 45 to 74 and OBJ_TEXT 75 to 134.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 5, Offset2 = 10)]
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
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TECHNAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TECHNAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 45, Offset2 = 90)]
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
		
		/// <summary>
		/// 75 + 60 = 135 matches the structure Length, and 150 + 120 = 270 matches Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TEXT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 75, Offset2 = 150)]
		public string OBJ_TEXT
		{
			get
			{
				return this._OBJ_TEXT;
			}
			set
			{
				this._OBJ_TEXT = value;
			}
		}
	}
}
