/*
 * Carries a check outcome as six character fields that the connector maps to the named ABAP
 * structure. Five one-position flags sit at offsets 0 to 4, and a 12-position LOCKUSER follows at
 * 5, for 5 + 12 = 17 positions, or 34 with every length and offset doubled. The properties only
 * store and return their strings, while the attributes describe the layout for the connector and
 * for XML serialization.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_CHECK_RESULT_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_CHECK_RESULT_RFC", Length = 17, Length2 = 34)]
	public class RSOBJS_S_CHECK_RESULT_RFC : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// First of five adjacent one-position fields; each takes the offset one past the previous
		/// one.
		/// </summary>
		private string _OVERALL_OK;
		
		private string _OBJ_EXISTS;
		
		private string _TECHNAME_OK;
		
		private string _AUTHORIZED;
		
		private string _LOCKED;
		
		private string _LOCKUSER;
		
		/// <summary>
		/// The one-position width on the attribute is the only size recorded for this field. The
		/// setter below accepts any string.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OVERALL_OK", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OVERALL_OK", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
		public string OVERALL_OK
		{
			get
			{
				return this._OVERALL_OK;
			}
			set
			{
				this._OVERALL_OK = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_EXISTS", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_EXISTS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
		public string OBJ_EXISTS
		{
			get
			{
				return this._OBJ_EXISTS;
			}
			set
			{
				this._OBJ_EXISTS = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("TECHNAME_OK", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "TECHNAME_OK", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 2, Offset2 = 4)]
		public string TECHNAME_OK
		{
			get
			{
				return this._TECHNAME_OK;
			}
			set
			{
				this._TECHNAME_OK = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("AUTHORIZED", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "AUTHORIZED", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 3, Offset2 = 6)]
		public string AUTHORIZED
		{
			get
			{
				return this._AUTHORIZED;
			}
			set
			{
				this._AUTHORIZED = value;
			}
		}
		
		/// <summary>
		/// LOCKED at offset 4 is the last flag, so LOCKUSER must begin at 5.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOCKED", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "LOCKED", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 8)]
		public string LOCKED
		{
			get
			{
				return this._LOCKED;
			}
			set
			{
				this._LOCKED = value;
			}
		}
		
		/// <summary>
		/// The only field wider than one position. It ends at 5 + 12 = 17, the structure Length, so
		/// widening it also means raising the Length values on the class attribute.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOCKUSER", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "LOCKUSER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 5, Offset2 = 10)]
		public string LOCKUSER
		{
			get
			{
				return this._LOCKUSER;
			}
			set
			{
				this._LOCKUSER = value;
			}
		}
	}
}
