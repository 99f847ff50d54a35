/*
 * Maps the BAPIRET2 return record of an RFC call onto a .NET class and gives a typed list of such
 * records. Each property carries an RfcField attribute with its ABAP name, RFC type and byte
 * position in two layouts: Length and Offset for one byte per character, and Length2 and Offset2
 * for two bytes per character. That is why CHAR and NUM widths double in the second layout while
 * the INT field stays at four bytes. XmlElement attributes give the same names, unqualified, for
 * XML serialization. BAPIRET2Table keeps its rows in the inherited List and reports its element
 * type and fresh rows through two overrides.
 */
using System;
using System.Web.Services;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RSWAD {
	/// <summary>
	///SAP Return Parameter
	/// </summary>
	[Serializable()]
	[RfcStructure(AbapName="BAPIRET2", Length=548, Length2=1088 )]
	public class BAPIRET2 : SAPStructure
	{
		/// <summary>
		/// Backing fields hold no defaults of their own, so string fields stay null and _ROW stays
		/// 0 until the connector or a caller sets them.
		/// </summary>
		private System.String _TYPE;
		private System.String _ID;
		private System.String _NUMBER;
		private System.String _MESSAGE;
		private System.String _LOG_NO;
		private System.String _LOG_MSG_NO;
		private System.String _MESSAGE_V1;
		private System.String _MESSAGE_V2;
		private System.String _MESSAGE_V3;
		private System.String _MESSAGE_V4;
		private System.String _PARAMETER;
		private System.Int32 _ROW;
		private System.String _FIELD;
		private System.String _SYSTEM;
		/// <summary>
		/// Created in structure BAPIRET2</summary>
		[RfcField(AbapName="TYPE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0 )]
		[XmlElement(ElementName="TYPE", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String TYPE
		{
			get  { return _TYPE; }
			set { _TYPE = (System.String)value; }
		}
		
		/// <summary>
		/// Created in structure BAPIRET2</summary>
		[RfcField(AbapName="ID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=1, Offset2=2 )]
		[XmlElement(ElementName="ID", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String ID
		{
			get  { return _ID; }
			set { _ID = (System.String)value; }
		}
		
		/// <summary>
		/// Created in structure BAPIRET2</summary>
		[RfcField(AbapName="NUMBER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=21, Offset2=42 )]
		[XmlElement(ElementName="NUMBER", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String NUMBER
		{
			// NUM fields are kept as strings, so a value such as "001" keeps its leading zeros.
			// The field starts at offset 21, which is TYPE's 1 byte plus ID's 20.
			get  { return _NUMBER; }
			set { _NUMBER = (System.String)value; }
		}
		
		/// <summary>
		/// Each offset is the previous field's offset plus its length. For example, 24 + 220 = 244
		/// gives the offset of LOG_NO, and in the two-byte layout 48 + 440 = 488.
		/// </summary>
		[RfcField(AbapName="MESSAGE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=24, Offset2=48 )]
		[XmlElement(ElementName="MESSAGE", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String MESSAGE
		{
			get  { return _MESSAGE; }
			set { _MESSAGE = (System.String)value; }
		}
		
		/// <summary>
		/// Application Log: Log Number
		/// </summary>
		[RfcField(AbapName="LOG_NO", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=244, Offset2=488 )]
		[XmlElement(ElementName="LOG_NO", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String LOG_NO
		{
			get  { return _LOG_NO; }
			set { _LOG_NO = (System.String)value; }
		}
		
		/// <summary>
		/// Application Log: Internal message serial number
		/// </summary>
		[RfcField(AbapName="LOG_MSG_NO", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=264, Offset2=528 )]
		[XmlElement(ElementName="LOG_MSG_NO", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String LOG_MSG_NO
		{
			get  { return _LOG_MSG_NO; }
			set { _LOG_MSG_NO = (System.String)value; }
		}
		
		/// <summary>
		/// Message Variable
		/// </summary>
		[RfcField(AbapName="MESSAGE_V1", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=270, Offset2=540 )]
		[XmlElement(ElementName="MESSAGE_V1", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String MESSAGE_V1
		{
			get  { return _MESSAGE_V1; }
			set { _MESSAGE_V1 = (System.String)value; }
		}
		
		/// <summary>
		/// Message Variable
		/// </summary>
		[RfcField(AbapName="MESSAGE_V2", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=320, Offset2=640 )]
		[XmlElement(ElementName="MESSAGE_V2", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String MESSAGE_V2
		{
			get  { return _MESSAGE_V2; }
			set { _MESSAGE_V2 = (System.String)value; }
		}
		
		/// <summary>
		/// Message Variable
		/// </summary>
		[RfcField(AbapName="MESSAGE_V3", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=370, Offset2=740 )]
		[XmlElement(ElementName="MESSAGE_V3", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String MESSAGE_V3
		{
			get  { return _MESSAGE_V3; }
			set { _MESSAGE_V3 = (System.String)value; }
		}
		
		/// <summary>
		/// Message Variable
		/// </summary>
		[RfcField(AbapName="MESSAGE_V4", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=420, Offset2=840 )]
		[XmlElement(ElementName="MESSAGE_V4", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String MESSAGE_V4
		{
			get  { return _MESSAGE_V4; }
			set { _MESSAGE_V4 = (System.String)value; }
		}
		
		/// <summary>
		/// Parameter Name
		/// </summary>
		[RfcField(AbapName="PARAMETER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=470, Offset2=940 )]
		[XmlElement(ElementName="PARAMETER", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String PARAMETER
		{
			get  { return _PARAMETER; }
			set { _PARAMETER = (System.String)value; }
		}
		
		/// <summary>
		/// Lines in parameter
		/// </summary>
		[RfcField(AbapName="ROW", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=504, Offset2=1004 )]
		[XmlElement(ElementName="ROW", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.Int32 ROW
		{
			// In the one-byte layout PARAMETER ends at 470 + 32 = 502, yet ROW starts at 504,
			// leaving two bytes so the integer sits on a four-byte boundary. In the two-byte
			// layout 940 + 64 = 1004 is already aligned, so no gap appears there.
			get  { return _ROW; }
			set { _ROW = (System.Int32)value; }
		}
		
		/// <summary>
		/// Field in parameter
		/// </summary>
		[RfcField(AbapName="FIELD", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=508, Offset2=1008 )]
		[XmlElement(ElementName="FIELD", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String FIELD
		{
			get  { return _FIELD; }
			set { _FIELD = (System.String)value; }
		}
		
		/// <summary>
		/// Logical system from which message originates
		/// </summary>
		[RfcField(AbapName="SYSTEM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=538, Offset2=1068 )]
		[XmlElement(ElementName="SYSTEM", Form= System.Xml.Schema.XmlSchemaForm.Unqualified )]
		public System.String SYSTEM
		{
			// The last field ends at 538 + 10 = 548 and 1068 + 20 = 1088, matching the Length and
			// Length2 declared on the structure attribute.
			get  { return _SYSTEM; }
			set { _SYSTEM = (System.String)value; }
		}
		
		/// <summary>
		/// Leaves every field at its default, so a new row has null strings and ROW 0.
		/// </summary>
		public BAPIRET2() : base()
		{
		}
	}
	
	/// <summary>
	///Typed Table for BAPIRET2 structure.
	///SAP Return Parameter
	/// </summary>
	[Serializable()]
	public class BAPIRET2Table : SAPTable
	{
		/// <summary>
		/// Reports the row type the table holds, so code working only with the SAPTable base can
		/// learn it without knowing this class.
		/// </summary>
		public override Type GetElementType() 
		{
			return typeof(BAPIRET2);
		}
		/// <summary>
		/// Returns an empty row with all fields at their defaults, ready to be filled and added.
		/// </summary>
		public override object CreateNewRow() 
		{
			return new BAPIRET2();
		}
		public BAPIRET2 this[int index] 
		{
			// The getter casts the stored entry, so an entry placed in List that is not a BAPIRET2
			// throws InvalidCastException here, while a null entry comes back as null.
			get { return (BAPIRET2)List[index]; }
			set { List[index] = value; }
		}
		/// <summary>
		/// Returns the zero-based position at which the row was stored.
		/// </summary>
		public int Add(BAPIRET2 value) 
		{
			return List.Add(value);
		}
		public void Insert(int index, BAPIRET2 value) 
		{
			List.Insert(index, value);
		}
		/// <summary>
		/// Matches rows through the element's Equals, and returns -1 when no row matches.
		/// </summary>
		public int IndexOf(BAPIRET2 value) 
		{
			return List.IndexOf(value);
		}
		public bool Contains(BAPIRET2 value) 
		{
			return List.Contains(value);
		}
		/// <summary>
		/// Removes only the first matching row and does nothing when none matches.
		/// </summary>
		public void Remove(BAPIRET2 value) 
		{
			List.Remove(value);
		}
		/// <summary>
		/// Copies rows in list order into the array, starting at the given index of the array.
		/// </summary>
		public void CopyTo(BAPIRET2[] array, int index) 
		{
			List.CopyTo(array, index);
		}
		public BAPIRET2Table() : base()
		{
		}
	}
	
}
