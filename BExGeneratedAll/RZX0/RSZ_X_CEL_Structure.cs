/*
 * Maps the RFC structure RSZ_X_CEL, made of three 25-character identifiers and a one-digit numeric
 * field. It wraps its rows in a typed table over the List inherited from SAPTable.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// The length 76 is 3×25+1 with no padding. Every field is character or numeric text, so the
	/// doubled layout is 152.
	/// </summary>
	[RfcStructure(AbapName = "RSZ_X_CEL", Length = 76, Length2 = 152)]
	[Serializable]
	public class RSZ_X_CEL:SAPStructure
	{
		#region Properties

		private string _ELTUID;

		[RfcField(AbapName = "ELTUID", Offset = 0, Length = 25, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 0, Length2 = 50)]
		[XmlElement("ELTUID")]
		public string ELTUID
		{
			get { return _ELTUID; }
			set { _ELTUID = value; }
		}
		private string _MEMUID1;

		[RfcField(AbapName = "MEMUID1", Offset = 25, Length = 25, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 50, Length2 = 50)]
		[XmlElement("MEMUID1")]
		public string MEMUID1
		{
			get { return _MEMUID1; }
			set { _MEMUID1 = value; }
		}
		private string _MEMUID2;

		[RfcField(AbapName = "MEMUID2", Offset = 50, Length = 25, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 100, Length2 = 50)]
		[XmlElement("MEMUID2")]
		public string MEMUID2
		{
			get { return _MEMUID2; }
			set { _MEMUID2 = value; }
		}
		private string _CELLTP;

		/// <summary>
		/// CELLTP is one digit of numeric text at offset 75, or 150 in the doubled layout, and it
		/// is stored as a string.
		/// </summary>
		[RfcField(AbapName = "CELLTP", Offset = 75, Length = 1, RfcType= RFCTYPE.RFCTYPE_NUM,
			 Offset2 = 150, Length2 = 2)]
		[XmlElement("CELLTP")]
		public string CELLTP
		{
			get { return _CELLTP; }
			set { _CELLTP = value; }
		}

		#endregion
	}

	[Serializable]
	public class RSZ_X_CELTable:SAPTable
	{
		#region Properties

		public override Type GetElementType() => typeof(RSZ_X_CEL);

		/// <summary>
		/// This must create the same class that GetElementType reports.
		/// </summary>
		public override object CreateNewRow() => new RSZ_X_CEL();

		public RSZ_X_CEL this[int index]
		{
			get { return (RSZ_X_CEL)List[index]; }
			set { List[index] = value; }
		}

		#endregion

		#region Methods

		public int Add(RSZ_X_CEL value) => (List.Add(value));

		public void Insert(int index, RSZ_X_CEL value) => List.Insert(index, value);

		public int IndexOf(RSZ_X_CEL value) => (List.IndexOf(value));

		public bool Contains(RSZ_X_CEL value) => List.Contains(value);

		public void Remove(RSZ_X_CEL value) => List.Remove(value);

		/// <summary>
		/// ICollection.CopyTo throws if the array is too small to hold all rows starting at index.
		/// </summary>
		public void CopyTo(RSZ_X_CEL[] array, int index) => ((ICollection)List).CopyTo(array, index);

		#endregion
	}
}
