/*
 * Holds one fixed-width record of ten character fields that the SAP connector maps to and from the
 * ABAP structure named in the attributes. Each property only stores and returns its private
 * string. The RfcField attributes carry the whole layout: every field starts where the previous
 * one ends, so the record covers 434 positions, or 868 in the second scheme, where each length and
 * offset is exactly doubled. The XmlElement attributes give each property the same unqualified
 * element name for XML serialization.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_ALTER_NODE_REFS_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_ALTER_NODE_REFS_RFC", Length = 434, Length2 = 868)]
	public class RSOBJS_S_ALTER_NODE_REFS_RFC : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// Occupies positions 0 to 3. Every later field is placed by offset, so changing a width
		/// means shifting all the offsets after it and the structure Length.
		/// </summary>
		private string _OBJ_TYPE;
		
		private string _ACTION;
		
		private string _OBJ_VIEW;
		
		private string _IS_FOLDER;
		
		private string _ROLE_KEY;
		
		private string _OBJ_KEY;
		
		private string _OBJ_TECHNAME;
		
		private string _OBJ_TEXT;
		
		private string _OBJ_URL;
		
		private string _WITH_ALL_REFS;
		
		/// <summary>
		/// Offset plus Length gives the next field's Offset: 0 + 4 = 4 for ACTION, and in the
		/// doubled pair 0 + 8 = 8.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 0, Offset2 = 0)]
		public string OBJ_TYPE
		{
			get
			{
				return this._OBJ_TYPE;
			}
			// Stores the value as given. Nothing here trims it, pads it or checks it against the
			// four positions declared above.
			set
			{
				this._OBJ_TYPE = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("ACTION", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "ACTION", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 8)]
		public string ACTION
		{
			get
			{
				return this._ACTION;
			}
			set
			{
				this._ACTION = value;
			}
		}
		
		/// <summary>
		/// OBJ_VIEW is two positions wide, so IS_FOLDER lands at 5 + 2 = 7 and ROLE_KEY at 8.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_VIEW", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_VIEW", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 2, Length2 = 4, Offset = 5, Offset2 = 10)]
		public string OBJ_VIEW
		{
			get
			{
				return this._OBJ_VIEW;
			}
			set
			{
				this._OBJ_VIEW = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("IS_FOLDER", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "IS_FOLDER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 7, Offset2 = 14)]
		public string IS_FOLDER
		{
			get
			{
				return this._IS_FOLDER;
			}
			set
			{
				this._IS_FOLDER = value;
			}
		}
		
		/// <summary>
		/// ROLE_KEY at 8 and OBJ_KEY at 48 are both 40 wide, so OBJ_TECHNAME begins at 88 (176
		/// doubled).
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ROLE_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "ROLE_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 8, Offset2 = 16)]
		public string ROLE_KEY
		{
			get
			{
				return this._ROLE_KEY;
			}
			set
			{
				this._ROLE_KEY = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 48, Offset2 = 96)]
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
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TECHNAME", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 88, Offset2 = 176)]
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
		/// 118 + 60 = 178, which is where OBJ_URL starts.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TEXT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 118, Offset2 = 236)]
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
		
		/// <summary>
		/// The widest field. It ends at 178 + 255 = 433, which is exactly where WITH_ALL_REFS
		/// starts.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_URL", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_URL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 255, Length2 = 510, Offset = 178, Offset2 = 356)]
		public string OBJ_URL
		{
			get
			{
				return this._OBJ_URL;
			}
			set
			{
				this._OBJ_URL = value;
			}
		}
		
		/// <summary>
		/// This one-position field ends at 434, the Length on the structure attribute, and 866 + 2
		/// = 868 matches Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("WITH_ALL_REFS", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "WITH_ALL_REFS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 433, Offset2 = 866)]
		public string WITH_ALL_REFS
		{
			get
			{
				return this._WITH_ALL_REFS;
			}
			set
			{
				this._WITH_ALL_REFS = value;
			}
		}
	}
}
