/*
 * Wraps a single four-position OBJ_TYPE field at offset 0, which makes up the whole 4-position
 * structure, or 8 doubled.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP structure RSOBJS_S_INIT_PARAMS_RFC.
	///</summary>
	[Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName = "RSOBJS_S_INIT_PARAMS_RFC", Length = 4, Length2 = 8)]
	public class RSOBJS_S_INIT_PARAMS_RFC : SAP.Connector.SAPStructure
	{
		
		private string _OBJ_TYPE;
		
		[System.Xml.Serialization.XmlElementAttribute("OBJ_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcFieldAttribute(AbapName = "OBJ_TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 0, Offset2 = 0)]
		public string OBJ_TYPE
		{
			// Returns null until a value has been set, since the field has no initializer.
			get
			{
				return this._OBJ_TYPE;
			}
			set
			{
				this._OBJ_TYPE = value;
			}
		}
	}
}
