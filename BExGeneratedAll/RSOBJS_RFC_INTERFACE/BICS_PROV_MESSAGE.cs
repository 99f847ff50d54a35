/*
 * Describes one message row as a fixed-layout RFC structure: a numeric context ID, a message type,
 * class and number, four variable slots and a text. Each private field backs one property. The
 * property's RfcField attribute gives its ABAP name, type, length and offset in two layouts, and
 * its XmlElement attribute names the same value for XML. Offsets follow each other without gaps,
 * so the last field ends exactly at the structure length: 448 in the first layout and 892 in the
 * second. The properties only get and set their fields, with no checks.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;
using System.Xml.Schema;


namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE {
	#region BICS_PROV_MESSAGE

	/// <summary>
	///  Message with reference to context_id
	/// </summary>
	[Serializable()]
	[RfcStructure(AbapName="BICS_PROV_MESSAGE", Length = 448, Length2 = 892)]
	public class BICS_PROV_MESSAGE : SAPStructure {

		/// <summary>
		/// Fields start at 0 and null, and the setters store whatever they receive without
		/// validating or trimming it.
		/// </summary>
		private int _CONTEXT_ID = default( int );
		private string _MSGTY = default( string );
		private string _MSGID = default( string );
		private string _MSGNO = default( string );
		private string _MSGV1 = default( string );
		private string _MSGV2 = default( string );
		private string _MSGV3 = default( string );
		private string _MSGV4 = default( string );
		private string _TEXT = default( string );

		/// <summary>
		///  Unique context ID
		/// </summary>
		[RfcField( AbapName= "CONTEXT_ID", RfcType = RFCTYPE.RFCTYPE_INT, Length = 4, Length2 = 4, Offset = 0, Offset2 = 0 )]
        [XmlElement("CONTEXT_ID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public int CONTEXT_ID {
			// CONTEXT_ID is the only int field and takes 4 in both layouts, so Length and Length2
			// agree and MSGTY starts at 4 in each.
			get { return this._CONTEXT_ID; }
			set { this._CONTEXT_ID = value; }	
		}

		/// <summary>
		///  Message type
		/// </summary>
		[RfcField( AbapName= "MSGTY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 4 )]
        [XmlElement("MSGTY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGTY {
			// One character has Length 1 but Length2 2, and this difference shifts every later
			// offset: MSGID starts at 5 in the first layout and 6 in the second.
			get { return this._MSGTY; }
			set { this._MSGTY = value; }	
		}

		/// <summary>
		///  Message Class
		/// </summary>
		[RfcField( AbapName= "MSGID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 20, Length2 = 40, Offset = 5, Offset2 = 6 )]
        [XmlElement("MSGID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGID {
			get { return this._MSGID; }
			set { this._MSGID = value; }	
		}

		/// <summary>
		///  Message Number
		/// </summary>
		[RfcField( AbapName= "MSGNO", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 3, Length2 = 6, Offset = 25, Offset2 = 46 )]
        [XmlElement("MSGNO", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGNO {
			// MSGNO is an RFC NUM field of length 3 but is held as a string, so its digits stay
			// text. Its offsets 25 and 46 follow MSGID (5 + 20 and 6 + 40).
			get { return this._MSGNO; }
			set { this._MSGNO = value; }	
		}

		/// <summary>
		///  Message Variable
		/// </summary>
		[RfcField( AbapName= "MSGV1", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 28, Offset2 = 52 )]
        [XmlElement("MSGV1", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGV1 {
			// Each variable field spans 50 or 100, so MSGV1 to MSGV4 start at 28, 78, 128 and 178
			// in the first layout and at 52, 152, 252 and 352 in the second.
			get { return this._MSGV1; }
			set { this._MSGV1 = value; }	
		}

		/// <summary>
		///  Message Variable
		/// </summary>
		[RfcField( AbapName= "MSGV2", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 78, Offset2 = 152 )]
        [XmlElement("MSGV2", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGV2 {
			get { return this._MSGV2; }
			set { this._MSGV2 = value; }	
		}

		/// <summary>
		///  Message Variable
		/// </summary>
		[RfcField( AbapName= "MSGV3", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 128, Offset2 = 252 )]
        [XmlElement("MSGV3", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGV3 {
			get { return this._MSGV3; }
			set { this._MSGV3 = value; }	
		}

		/// <summary>
		///  Message Variable
		/// </summary>
		[RfcField( AbapName= "MSGV4", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 178, Offset2 = 352 )]
        [XmlElement("MSGV4", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string MSGV4 {
			get { return this._MSGV4; }
			set { this._MSGV4 = value; }	
		}

		/// <summary>
		///  Message Text
		/// </summary>
		[RfcField( AbapName= "TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 220, Length2 = 440, Offset = 228, Offset2 = 452 )]
        [XmlElement("TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		public string TEXT {
			// TEXT is last: 228 + 220 = 448 and 452 + 440 = 892, matching Length and Length2 on
			// the RfcStructure attribute. Adding or resizing a field means updating those totals
			// and all later offsets.
			get { return this._TEXT; }
			set { this._TEXT = value; }	
		}
	}

	#endregion
}
