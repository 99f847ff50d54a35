/*
 * Returns nine packed character fields mapped to the named ABAP structure. Five one-position
 * fields at offsets 0 to 4 come first, then two 60-position texts, then two more one-position
 * fields at 125 and 126, for 127 positions in all, or 254 with every length and offset doubled.
 * Each property only stores and returns its string.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_INIT_VALUES_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_INIT_VALUES_RFC", Length = 127, Length2 = 254)]
	public class RSOBJS_S_INIT_VALUES_RFC : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// Starts the first run of one-position fields, which take offsets 0, 1, 2, 3 and 4 in
		/// declaration order.
		/// </summary>
		private string _SHOW_TECHNAME;
		
		private string _SHOW_PROPERTIES;
		
		private string _KEY_NOT_TECHNAME;
		
		private string _HAS_ATTRIB;
		
		private string _HAS_ATTRIB_KEY;
		
		private string _OBJ_TYPE_TEXT;
		
		private string _ATTRIB_TEXT;
		
		private string _HAS_ADV_SEARCH;
		
		private string _ALLOW_DELETE;
		
		/// <summary>
		/// Each of these flags has Length 1, so the offsets simply count up by one until
		/// OBJ_TYPE_TEXT at 5.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SHOW_TECHNAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "SHOW_TECHNAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
		public string SHOW_TECHNAME
		{
			get
			{
				return this._SHOW_TECHNAME;
			}
			set
			{
				this._SHOW_TECHNAME = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("SHOW_PROPERTIES", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "SHOW_PROPERTIES", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
		public string SHOW_PROPERTIES
		{
			get
			{
				return this._SHOW_PROPERTIES;
			}
			set
			{
				this._SHOW_PROPERTIES = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("KEY_NOT_TECHNAME", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "KEY_NOT_TECHNAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 2, Offset2 = 4)]
		public string KEY_NOT_TECHNAME
		{
			get
			{
				return this._KEY_NOT_TECHNAME;
			}
			set
			{
				this._KEY_NOT_TECHNAME = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("HAS_ATTRIB", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "HAS_ATTRIB", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 3, Offset2 = 6)]
		public string HAS_ATTRIB
		{
			get
			{
				return this._HAS_ATTRIB;
			}
			set
			{
				this._HAS_ATTRIB = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("HAS_ATTRIB_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "HAS_ATTRIB_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 8)]
		public string HAS_ATTRIB_KEY
		{
			get
			{
				return this._HAS_ATTRIB_KEY;
			}
			set
			{
				this._HAS_ATTRIB_KEY = value;
			}
		}
		
		/// <summary>
		/// The first of the two 60-position texts, covering 5 to 64.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TYPE_TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TYPE_TEXT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 5, Offset2 = 10)]
		public string OBJ_TYPE_TEXT
		{
			get
			{
				return this._OBJ_TYPE_TEXT;
			}
			set
			{
				this._OBJ_TYPE_TEXT = value;
			}
		}
		
		/// <summary>
		/// Covers 65 to 124, so the trailing flags start at 65 + 60 = 125.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ATTRIB_TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "ATTRIB_TEXT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 65, Offset2 = 130)]
		public string ATTRIB_TEXT
		{
			get
			{
				return this._ATTRIB_TEXT;
			}
			set
			{
				this._ATTRIB_TEXT = value;
			}
		}
		
		/// <summary>
		/// The first of two one-position fields placed after the texts rather than with the other
		/// flags at the start.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HAS_ADV_SEARCH", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "HAS_ADV_SEARCH", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 125, Offset2 = 250)]
		public string HAS_ADV_SEARCH
		{
			get
			{
				return this._HAS_ADV_SEARCH;
			}
			set
			{
				this._HAS_ADV_SEARCH = value;
			}
		}
		
		/// <summary>
		/// Sits at 126 and ends at 127, the structure Length. 252 + 2 = 254 matches Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ALLOW_DELETE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "ALLOW_DELETE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 126, Offset2 = 252)]
		public string ALLOW_DELETE
		{
			get
			{
				return this._ALLOW_DELETE;
			}
			set
			{
				// Stores the string unchanged, with no check against the one-position width.
				this._ALLOW_DELETE = value;
			}
		}
	}
}
