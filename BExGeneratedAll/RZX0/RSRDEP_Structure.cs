/*
 * Maps the RFC structure RSRDEP, which mixes character, numeric-text and integer fields, and wraps
 * its rows in a typed table. Unlike the all-character records, this layout has padding: the
 * integer sits on a four-byte boundary, so the offsets are not a plain running sum. The table
 * class works like the other generated tables and forwards to the List inherited from SAPTable.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// The last field, LOWERCASE, ends at 295, so the length 296 includes one trailing byte. In the
	/// doubled layout LOWERCASE covers 580–581, and the length 584 again ends after extra bytes.
	/// Both totals are multiples of four.
	/// </summary>
	[RfcStructure(AbapName = "RSRDEP", Length = 296, Length2 = 584)]
	[Serializable]
	public class RSRDEP:SAPStructure
	{
		#region Properties

		private string _CHANM;

		[RfcField(AbapName = "CHANM", Offset = 0, Length = 30, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 0, Length2 = 60)]
		[XmlElement("CHANM")]
		public string CHANM
		{
			get { return _CHANM; }
			set { _CHANM = value; }
		}
		private string _CHAVL_INT;

		[RfcField(AbapName = "CHAVL_INT", Offset = 30, Length = 60, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 60, Length2 = 120)]
		[XmlElement("CHAVL_--5fINT")]
		public string CHAVL_INT
		{
			get { return _CHAVL_INT; }
			set { _CHAVL_INT = value; }
		}
		private string _CHAVL_EXT;

		[RfcField(AbapName = "CHAVL_EXT", Offset = 90, Length = 70, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 180, Length2 = 140)]
		[XmlElement("CHAVL_--5fEXT")]
		public string CHAVL_EXT
		{
			get { return _CHAVL_EXT; }
			set { _CHAVL_EXT = value; }
		}
		private string _TXTSH;

		[RfcField(AbapName = "TXTSH", Offset = 160, Length = 20, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 320, Length2 = 40)]
		[XmlElement("TXTSH")]
		public string TXTSH
		{
			get { return _TXTSH; }
			set { _TXTSH = value; }
		}
		private string _TXTMD;

		[RfcField(AbapName = "TXTMD", Offset = 180, Length = 40, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 360, Length2 = 80)]
		[XmlElement("TXTMD")]
		public string TXTMD
		{
			get { return _TXTMD; }
			set { _TXTMD = value; }
		}
		private string _TXTLG;

		[RfcField(AbapName = "TXTLG", Offset = 220, Length = 60, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 440, Length2 = 120)]
		[XmlElement("TXTLG")]
		public string TXTLG
		{
			get { return _TXTLG; }
			set { _TXTLG = value; }
		}
		private string _FIXKZ;

		[RfcField(AbapName = "FIXKZ", Offset = 280, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 560, Length2 = 2)]
		[XmlElement("FIXKZ")]
		public string FIXKZ
		{
			get { return _FIXKZ; }
			set { _FIXKZ = value; }
		}
		/// <summary>
		/// FIXKZ ends at 281, but DEPCHECK starts at 284. Bytes 281–283 are padding that puts the
		/// 4-byte integer on a multiple of four. In the doubled layout FIXKZ ends at 562 and
		/// DEPCHECK starts at 564. The integer keeps length 4 in both layouts, unlike the character
		/// fields.
		/// </summary>
		private int _DEPCHECK;

		[RfcField(AbapName = "DEPCHECK", Offset = 284, Length = 4, RfcType= RFCTYPE.RFCTYPE_INT,
			 Offset2 = 564, Length2 = 4)]
		[XmlElement("DEPCHECK")]
		public int DEPCHECK
		{
			get { return _DEPCHECK; }
			set { _DEPCHECK = value; }
		}
		/// <summary>
		/// A NUM field holds digits as text, so the property is a string and callers must parse it.
		/// It spans 6 characters at 288–293, or 12 bytes at 568–579 in the doubled layout.
		/// </summary>
		private string _INTLEN;

		[RfcField(AbapName = "INTLEN", Offset = 288, Length = 6, RfcType= RFCTYPE.RFCTYPE_NUM,
			 Offset2 = 568, Length2 = 12)]
		[XmlElement("INTLEN")]
		public string INTLEN
		{
			get { return _INTLEN; }
			set { _INTLEN = value; }
		}
		private string _LOWERCASE;

		[RfcField(AbapName = "LOWERCASE", Offset = 294, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 580, Length2 = 2)]
		[XmlElement("LOWERCASE")]
		public string LOWERCASE
		{
			get { return _LOWERCASE; }
			set { _LOWERCASE = value; }
		}

		#endregion
	}

	[Serializable]
	public class RSRDEPTable:SAPTable
	{
		#region Properties

		public override Type GetElementType() => typeof(RSRDEP);

		public override object CreateNewRow() => new RSRDEP();

		public RSRDEP this[int index]
		{
			get { return (RSRDEP)List[index]; }
			set { List[index] = value; }
		}

		#endregion

		#region Methods

		public int Add(RSRDEP value) => (List.Add(value));

		public void Insert(int index, RSRDEP value) => List.Insert(index, value);

		public int IndexOf(RSRDEP value) => (List.IndexOf(value));

		public bool Contains(RSRDEP value) => List.Contains(value);

		public void Remove(RSRDEP value) => List.Remove(value);

		public void CopyTo(RSRDEP[] array, int index) => ((ICollection)List).CopyTo(array, index);

		#endregion
	}
}
