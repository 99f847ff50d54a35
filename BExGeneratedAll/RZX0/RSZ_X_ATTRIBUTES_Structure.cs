/*
 * Maps the RFC structure RSZ_X_ATTRIBUTES onto a row object with thirteen string properties and
 * provides a typed table for lists of such rows. The fields follow one another without padding, so
 * each offset is the previous offset plus the previous length. Every length doubles in the second
 * layout. The table class supplies SAPTable with the element type and a new-row factory, and
 * forwards list operations to the inherited List.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// The length 143 is 30+30+4+3+60+3+4+3, plus four one-character fields and the two-digit
	/// ACCESS. There is no integer field and no padding, so 286 is exactly twice 143.
	/// </summary>
	[RfcStructure(AbapName = "RSZ_X_ATTRIBUTES", Length = 143, Length2 = 286)]
	[Serializable]
	public class RSZ_X_ATTRIBUTES:SAPStructure
	{
		#region Properties

		private string _CHABASNM;

		[RfcField(AbapName = "CHABASNM", Offset = 0, Length = 30, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 0, Length2 = 60)]
		[XmlElement("CHABASNM")]
		public string CHABASNM
		{
			get { return _CHABASNM; }
			set { _CHABASNM = value; }
		}
		private string _ATTRINM;

		[RfcField(AbapName = "ATTRINM", Offset = 30, Length = 30, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 60, Length2 = 60)]
		[XmlElement("ATTRINM")]
		public string ATTRINM
		{
			get { return _ATTRINM; }
			set { _ATTRINM = value; }
		}
		private string _POSIT;

		/// <summary>
		/// POSIT is four digits of numeric text kept as a string. Any leading zeros stay in the
		/// string, and the value needs parsing before arithmetic.
		/// </summary>
		[RfcField(AbapName = "POSIT", Offset = 60, Length = 4, RfcType= RFCTYPE.RFCTYPE_NUM,
			 Offset2 = 120, Length2 = 8)]
		[XmlElement("POSIT")]
		public string POSIT
		{
			get { return _POSIT; }
			set { _POSIT = value; }
		}
		private string _ATTRITP;

		[RfcField(AbapName = "ATTRITP", Offset = 64, Length = 3, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 128, Length2 = 6)]
		[XmlElement("ATTRITP")]
		public string ATTRITP
		{
			get { return _ATTRITP; }
			set { _ATTRITP = value; }
		}
		private string _TXTLG;

		[RfcField(AbapName = "TXTLG", Offset = 67, Length = 60, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 134, Length2 = 120)]
		[XmlElement("TXTLG")]
		public string TXTLG
		{
			get { return _TXTLG; }
			set { _TXTLG = value; }
		}
		private string _IOBJTP;

		[RfcField(AbapName = "IOBJTP", Offset = 127, Length = 3, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 254, Length2 = 6)]
		[XmlElement("IOBJTP")]
		public string IOBJTP
		{
			get { return _IOBJTP; }
			set { _IOBJTP = value; }
		}
		private string _DATATP;

		[RfcField(AbapName = "DATATP", Offset = 130, Length = 4, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 260, Length2 = 8)]
		[XmlElement("DATATP")]
		public string DATATP
		{
			get { return _DATATP; }
			set { _DATATP = value; }
		}
		private string _KYFTP;

		[RfcField(AbapName = "KYFTP", Offset = 134, Length = 3, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 268, Length2 = 6)]
		[XmlElement("KYFTP")]
		public string KYFTP
		{
			get { return _KYFTP; }
			set { _KYFTP = value; }
		}
		private string _CHAPRSNT;

		/// <summary>
		/// CHAPRSNT and the three flags after it each take one character, at 137–140, and each slot
		/// holds only one character.
		/// </summary>
		[RfcField(AbapName = "CHAPRSNT", Offset = 137, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 274, Length2 = 2)]
		[XmlElement("CHAPRSNT")]
		public string CHAPRSNT
		{
			get { return _CHAPRSNT; }
			set { _CHAPRSNT = value; }
		}
		private string _TXTSHFL;

		[RfcField(AbapName = "TXTSHFL", Offset = 138, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 276, Length2 = 2)]
		[XmlElement("TXTSHFL")]
		public string TXTSHFL
		{
			get { return _TXTSHFL; }
			set { _TXTSHFL = value; }
		}
		private string _TXTMDFL;

		[RfcField(AbapName = "TXTMDFL", Offset = 139, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 278, Length2 = 2)]
		[XmlElement("TXTMDFL")]
		public string TXTMDFL
		{
			get { return _TXTMDFL; }
			set { _TXTMDFL = value; }
		}
		private string _TXTLGFL;

		[RfcField(AbapName = "TXTLGFL", Offset = 140, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 280, Length2 = 2)]
		[XmlElement("TXTLGFL")]
		public string TXTLGFL
		{
			get { return _TXTLGFL; }
			set { _TXTLGFL = value; }
		}
		private string _ACCESS;

		/// <summary>
		/// ACCESS ends the record. Offset 141 plus length 2 gives 143, and 282 plus 4 gives 286,
		/// which match the two structure lengths.
		/// </summary>
		[RfcField(AbapName = "ACCESS", Offset = 141, Length = 2, RfcType= RFCTYPE.RFCTYPE_NUM,
			 Offset2 = 282, Length2 = 4)]
		[XmlElement("ACCESS")]
		public string ACCESS
		{
			get { return _ACCESS; }
			set { _ACCESS = value; }
		}

		#endregion
	}

	[Serializable]
	public class RSZ_X_ATTRIBUTESTable:SAPTable
	{
		#region Properties

		/// <summary>
		/// GetElementType and CreateNewRow must name the same class, so that rows created for the
		/// table match its declared element type.
		/// </summary>
		public override Type GetElementType() => typeof(RSZ_X_ATTRIBUTES);

		public override object CreateNewRow() => new RSZ_X_ATTRIBUTES();

		public RSZ_X_ATTRIBUTES this[int index]
		{
			get { return (RSZ_X_ATTRIBUTES)List[index]; }
			set { List[index] = value; }
		}

		#endregion

		#region Methods

		public int Add(RSZ_X_ATTRIBUTES value) => (List.Add(value));

		public void Insert(int index, RSZ_X_ATTRIBUTES value) => List.Insert(index, value);

		public int IndexOf(RSZ_X_ATTRIBUTES value) => (List.IndexOf(value));

		public bool Contains(RSZ_X_ATTRIBUTES value) => List.Contains(value);

		public void Remove(RSZ_X_ATTRIBUTES value) => List.Remove(value);

		public void CopyTo(RSZ_X_ATTRIBUTES[] array, int index) => ((ICollection)List).CopyTo(array, index);

		#endregion
	}
}
