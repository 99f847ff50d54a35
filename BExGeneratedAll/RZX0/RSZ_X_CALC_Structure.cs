/*
 * Maps the RFC structure RSZ_X_CALC onto a row object of fifteen string fields and provides a
 * typed table of such rows. OPER1 and OPER2 are each 32 characters long, and each is preceded by a
 * one-character field, O1FLG or O2FLG. ELTUID has the same 25-character layout as the ELTUID of
 * RSZ_X_CEL. The table class forwards typed list operations to the List inherited from SAPTable.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// The length 158 is the running sum of the fields. ELTUID is 25, STEPNR runs to 28 and OPERA
	/// to 33. O1FLG and OPER1 run to 66, and O2FLG and OPER2 to 99. The short fields then follow up
	/// to EXOT at 157. The doubled layout is 316.
	/// </summary>
	[RfcStructure(AbapName = "RSZ_X_CALC", Length = 158, Length2 = 316)]
	[Serializable]
	public class RSZ_X_CALC:SAPStructure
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
		private string _STEPNR;

		/// <summary>
		/// STEPNR is three digits held as text, so it is a string. Comparing two values as strings
		/// orders them numerically only when both are written with all three digits.
		/// </summary>
		[RfcField(AbapName = "STEPNR", Offset = 25, Length = 3, RfcType= RFCTYPE.RFCTYPE_NUM,
			 Offset2 = 50, Length2 = 6)]
		[XmlElement("STEPNR")]
		public string STEPNR
		{
			get { return _STEPNR; }
			set { _STEPNR = value; }
		}
		private string _OPERA;

		[RfcField(AbapName = "OPERA", Offset = 28, Length = 5, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 56, Length2 = 10)]
		[XmlElement("OPERA")]
		public string OPERA
		{
			get { return _OPERA; }
			set { _OPERA = value; }
		}
		private string _O1FLG;

		[RfcField(AbapName = "O1FLG", Offset = 33, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 66, Length2 = 2)]
		[XmlElement("O1FLG")]
		public string O1FLG
		{
			get { return _O1FLG; }
			set { _O1FLG = value; }
		}
		private string _OPER1;

		[RfcField(AbapName = "OPER1", Offset = 34, Length = 32, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 68, Length2 = 64)]
		[XmlElement("OPER1")]
		public string OPER1
		{
			get { return _OPER1; }
			set { _OPER1 = value; }
		}
		private string _O2FLG;

		[RfcField(AbapName = "O2FLG", Offset = 66, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 132, Length2 = 2)]
		[XmlElement("O2FLG")]
		public string O2FLG
		{
			get { return _O2FLG; }
			set { _O2FLG = value; }
		}
		private string _OPER2;

		/// <summary>
		/// OPER2 starts at 67 because O2FLG takes offset 66. In the doubled layout the pair covers
		/// 132–133 and 134–197.
		/// </summary>
		[RfcField(AbapName = "OPER2", Offset = 67, Length = 32, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 134, Length2 = 64)]
		[XmlElement("OPER2")]
		public string OPER2
		{
			get { return _OPER2; }
			set { _OPER2 = value; }
		}
		private string _CALLATE;

		[RfcField(AbapName = "CALLATE", Offset = 99, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 198, Length2 = 2)]
		[XmlElement("CALLATE")]
		public string CALLATE
		{
			get { return _CALLATE; }
			set { _CALLATE = value; }
		}
		private string _SIMPL;

		[RfcField(AbapName = "SIMPL", Offset = 100, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 200, Length2 = 2)]
		[XmlElement("SIMPL")]
		public string SIMPL
		{
			get { return _SIMPL; }
			set { _SIMPL = value; }
		}
		private string _AGGRGEN;

		[RfcField(AbapName = "AGGRGEN", Offset = 101, Length = 3, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 202, Length2 = 6)]
		[XmlElement("AGGRGEN")]
		public string AGGRGEN
		{
			get { return _AGGRGEN; }
			set { _AGGRGEN = value; }
		}
		private string _AGGREXC;

		[RfcField(AbapName = "AGGREXC", Offset = 104, Length = 3, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 208, Length2 = 6)]
		[XmlElement("AGGREXC")]
		public string AGGREXC
		{
			get { return _AGGREXC; }
			set { _AGGREXC = value; }
		}
		private string _AGGRCHA;

		[RfcField(AbapName = "AGGRCHA", Offset = 107, Length = 30, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 214, Length2 = 60)]
		[XmlElement("AGGRCHA")]
		public string AGGRCHA
		{
			get { return _AGGRCHA; }
			set { _AGGRCHA = value; }
		}
		private string _WHFAC;

		/// <summary>
		/// WHFAC and MEFAC are 10-character text fields, not numbers, so the caller must parse any
		/// numeric content.
		/// </summary>
		[RfcField(AbapName = "WHFAC", Offset = 137, Length = 10, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 274, Length2 = 20)]
		[XmlElement("WHFAC")]
		public string WHFAC
		{
			get { return _WHFAC; }
			set { _WHFAC = value; }
		}
		private string _MEFAC;

		[RfcField(AbapName = "MEFAC", Offset = 147, Length = 10, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 294, Length2 = 20)]
		[XmlElement("MEFAC")]
		public string MEFAC
		{
			get { return _MEFAC; }
			set { _MEFAC = value; }
		}
		private string _EXOT;

		[RfcField(AbapName = "EXOT", Offset = 157, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 314, Length2 = 2)]
		[XmlElement("EXOT")]
		public string EXOT
		{
			get { return _EXOT; }
			set { _EXOT = value; }
		}

		#endregion
	}

	/// <summary>
	/// This is a typed table of RSZ_X_CALC rows, and every member casts to the inherited List or
	/// forwards to it.
	/// </summary>
	[Serializable]
	public class RSZ_X_CALCTable:SAPTable
	{
		#region Properties

		public override Type GetElementType() => typeof(RSZ_X_CALC);

		public override object CreateNewRow() => new RSZ_X_CALC();

		public RSZ_X_CALC this[int index]
		{
			// The cast throws InvalidCastException if a row of another type reached List through
			// the untyped base.
			get { return (RSZ_X_CALC)List[index]; }
			set { List[index] = value; }
		}

		#endregion

		#region Methods

		public int Add(RSZ_X_CALC value) => (List.Add(value));

		public void Insert(int index, RSZ_X_CALC value) => List.Insert(index, value);

		public int IndexOf(RSZ_X_CALC value) => (List.IndexOf(value));

		public bool Contains(RSZ_X_CALC value) => List.Contains(value);

		public void Remove(RSZ_X_CALC value) => List.Remove(value);

		public void CopyTo(RSZ_X_CALC[] array, int index) => ((ICollection)List).CopyTo(array, index);

		#endregion
	}
}
