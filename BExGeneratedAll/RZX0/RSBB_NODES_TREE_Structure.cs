/*
 * Maps the RFC structure RSBB_NODES_TREE onto a .NET row object and provides a typed table of such
 * rows. Each property only stores its value. The RfcField attributes tell the SAP connector where
 * each value sits in the flat record: Offset and Length give the first layout, and Offset2 and
 * Length2 give a second layout in which every character field is twice as long. The table class
 * gives SAPTable the row type and a row factory, and casts its inherited List to the row type.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// The length 429 is the sum of the fields with no gaps: 12+12+300+80+10+10 plus five
	/// one-character flags. Length2 is 858 because every field here is character data and doubles.
	/// </summary>
	[RfcStructure(AbapName = "RSBB_NODES_TREE", Length = 429, Length2 = 858)]
	[Serializable]
	public class RSBB_NODES_TREE:SAPStructure
	{
		#region Properties

		private string _OBJECT_KEY;

		/// <summary>
		/// PARENT_KEY must start where this field ends, at 12, or at 24 in the doubled layout. The
		/// XML name escapes the underscore, so serialized XML must use this exact element name.
		/// </summary>
		[RfcField(AbapName = "OBJECT_KEY", Offset = 0, Length = 12, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 0, Length2 = 24)]
		[XmlElement("OBJECT_--5fKEY")]
		public string OBJECT_KEY
		{
			get { return _OBJECT_KEY; }
			set { _OBJECT_KEY = value; }
		}
		private string _PARENT_KEY;

		[RfcField(AbapName = "PARENT_KEY", Offset = 12, Length = 12, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 24, Length2 = 24)]
		[XmlElement("PARENT_--5fKEY")]
		public string PARENT_KEY
		{
			get { return _PARENT_KEY; }
			set { _PARENT_KEY = value; }
		}
		private string _GUID;

		[RfcField(AbapName = "GUID", Offset = 24, Length = 300, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 48, Length2 = 600)]
		[XmlElement("GUID")]
		public string GUID
		{
			get { return _GUID; }
			set { _GUID = value; }
		}
		private string _TEXT;

		[RfcField(AbapName = "TEXT", Offset = 324, Length = 80, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 648, Length2 = 160)]
		[XmlElement("TEXT")]
		public string TEXT
		{
			get { return _TEXT; }
			set { _TEXT = value; }
		}
		private string _ICONID;

		[RfcField(AbapName = "ICONID", Offset = 404, Length = 10, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 808, Length2 = 20)]
		[XmlElement("ICONID")]
		public string ICONID
		{
			get { return _ICONID; }
			set { _ICONID = value; }
		}
		private string _DISABLED_ICONID;

		[RfcField(AbapName = "DISABLED_ICONID", Offset = 414, Length = 10, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 828, Length2 = 20)]
		[XmlElement("DISABLED_--5fICONID")]
		public string DISABLED_ICONID
		{
			get { return _DISABLED_ICONID; }
			set { _DISABLED_ICONID = value; }
		}
		private string _HIDDEN;

		[RfcField(AbapName = "HIDDEN", Offset = 424, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 848, Length2 = 2)]
		[XmlElement("HIDDEN")]
		public string HIDDEN
		{
			get { return _HIDDEN; }
			set { _HIDDEN = value; }
		}
		private string _DISABLED;

		[RfcField(AbapName = "DISABLED", Offset = 425, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 850, Length2 = 2)]
		[XmlElement("DISABLED")]
		public string DISABLED
		{
			get { return _DISABLED; }
			set { _DISABLED = value; }
		}
		private string _ISFOLDER;

		[RfcField(AbapName = "ISFOLDER", Offset = 426, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 852, Length2 = 2)]
		[XmlElement("ISFOLDER")]
		public string ISFOLDER
		{
			get { return _ISFOLDER; }
			set { _ISFOLDER = value; }
		}
		private string _EXPANDED;

		[RfcField(AbapName = "EXPANDED", Offset = 427, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 854, Length2 = 2)]
		[XmlElement("EXPANDED")]
		public string EXPANDED
		{
			get { return _EXPANDED; }
			set { _EXPANDED = value; }
		}
		private string _EXPANDER;

		[RfcField(AbapName = "EXPANDER", Offset = 428, Length = 1, RfcType= RFCTYPE.RFCTYPE_CHAR,
			 Offset2 = 856, Length2 = 2)]
		[XmlElement("EXPANDER")]
		public string EXPANDER
		{
			get { return _EXPANDER; }
			set { _EXPANDER = value; }
		}

		#endregion
	}

	/// <summary>
	/// This is a typed view over the List kept by SAPTable, and each member only casts to it or
	/// forwards to it.
	/// </summary>
	[Serializable]
	public class RSBB_NODES_TREETable:SAPTable
	{
		#region Properties

		public override Type GetElementType() => typeof(RSBB_NODES_TREE);

		public override object CreateNewRow() => new RSBB_NODES_TREE();

		public RSBB_NODES_TREE this[int index]
		{
			// The cast throws InvalidCastException if a value of another type was stored in List
			// through the untyped base.
			get { return (RSBB_NODES_TREE)List[index]; }
			set { List[index] = value; }
		}

		#endregion

		#region Methods

		public int Add(RSBB_NODES_TREE value) => (List.Add(value));

		public void Insert(int index, RSBB_NODES_TREE value) => List.Insert(index, value);

		public int IndexOf(RSBB_NODES_TREE value) => (List.IndexOf(value));

		public bool Contains(RSBB_NODES_TREE value) => List.Contains(value);

		public void Remove(RSBB_NODES_TREE value) => List.Remove(value);

		/// <summary>
		/// The array must have room for every row from index onward, or ICollection.CopyTo throws.
		/// </summary>
		public void CopyTo(RSBB_NODES_TREE[] array, int index) => ((ICollection)List).CopyTo(array, index);

		#endregion
	}
}
