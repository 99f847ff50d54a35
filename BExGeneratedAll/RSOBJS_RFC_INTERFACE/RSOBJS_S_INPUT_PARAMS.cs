/*
 * Packs five character fields into a 49-position structure, or 98 doubled, mapped by the connector
 * to the named ABAP structure. Type, view and a 12-position EXPAND_NODE_ID come first, then a key
 * and a one-position DISP_MODE at the end. The properties only store and return strings.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_INPUT_PARAMS.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_INPUT_PARAMS", Length = 49, Length2 = 98)]
	public class RSOBJS_S_INPUT_PARAMS : SAP.Connector.SAPStructure
	{
		
		private string _OBJ_TYPE;
		
		private string _OBJ_VIEW;
		
		private string _EXPAND_NODE_ID;
		
		private string _OBJ_KEY;
		
		private string _DISP_MODE;
		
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
		/// OBJ_VIEW is two wide, so EXPAND_NODE_ID starts at 4 + 2 = 6 and runs to 17.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_VIEW", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_VIEW", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 2, Length2 = 4, Offset = 4, Offset2 = 8)]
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
		
		[System.Xml.Serialization.XmlElementAttribute("EXPAND_NODE_ID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "EXPAND_NODE_ID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 6, Offset2 = 12)]
		public string EXPAND_NODE_ID
		{
			get
			{
				return this._EXPAND_NODE_ID;
			}
			set
			{
				this._EXPAND_NODE_ID = value;
			}
		}
		
		/// <summary>
		/// OBJ_KEY is 30 positions here, covering 18 to 47, whereas the other structures in this
		/// namespace give OBJ_KEY 40. A key copied over from one of them may be longer than this
		/// layout declares.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OBJ_KEY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_KEY", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 18, Offset2 = 36)]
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
		/// DISP_MODE at 48 ends at 49, the structure Length.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DISP_MODE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "DISP_MODE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 48, Offset2 = 96)]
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
	}
}
