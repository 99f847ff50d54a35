/*
 * Carries one display entry of five packed character fields mapped to the named ABAP structure.
 * Type and mode take the first five positions, then NAME, VALUE and TEXT follow for a total of
 * 155, or 310 with everything doubled. The properties only store and return strings, and the
 * attributes hold the layout used by the connector and XML serialization.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_DISP_VALUES_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_DISP_VALUES_RFC", Length = 155, Length2 = 310)]
	public class RSOBJS_S_DISP_VALUES_RFC : SAP.Connector.SAPStructure
	{
		
		private string _OBJ_TYPE;
		
		private string _DISP_MODE;
		
		private string _NAME;
		
		private string _VALUE;
		
		private string _TEXT;
		
		/// <summary>
		/// OBJ_TYPE covers 0 to 3 and the one-position DISP_MODE sits at 4, so NAME begins at 5.
		/// </summary>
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
		
		[System.Xml.Serialization.XmlElementAttribute("DISP_MODE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "DISP_MODE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 8)]
		public string DISP_MODE
		{
			get
			{
				return this._DISP_MODE;
			}
			set
			{
				this._DISP_MODE = value;
			}
		}
		
		/// <summary>
		/// NAME is 30 wide, which places VALUE at 5 + 30 = 35.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "NAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 5, Offset2 = 10)]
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
		/// VALUE and TEXT are both 60 wide, so TEXT starts at 35 + 60 = 95.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VALUE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "VALUE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 35, Offset2 = 70)]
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
		
		/// <summary>
		/// Ends at 95 + 60 = 155, the structure Length.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "TEXT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 95, Offset2 = 190)]
		public string TEXT
		{
			get
			{
				return this._TEXT;
			}
			set
			{
				this._TEXT = value;
			}
		}
	}
}
