/*
 * Defines three fixed-layout record classes and a typed row collection for each, so rows of the
 * ABAP structures RSZ_X_NODET, RSZ_X_OPERATOR and RSZ_X_RANGE can be exchanged through
 * SAP.Connector and serialized as XML. Each record class keeps one private string per field behind
 * a plain get/set property. The RfcStructure and RfcField attributes give the byte layout the
 * connector works from: a single-width Length/Offset and a double-width Length2/Offset2. Each
 * table class derives from SAPTable, tells the base which row class to build through
 * GetElementType and CreateNewRow, and wraps the inherited List with typed accessors. Every value,
 * numeric and date fields included, is held as a string, and no setter checks length or content.
 */
namespace dramevel.bi.et.Communication.RZX0
{
	using System;
	using System.Xml.Serialization;
	
	
	/// <summary>
	/// Instance of structure RSZ_X_NODET
	/// </summary>
	[System.Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_NODET", Length=335, Length2=670)]
	public class RSZ_X_NODET : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_NODET
		/// </summary>
		public RSZ_X_NODET()
		{
		}
		
		/// <summary>
		/// Backing fields start as null and hold exactly what was last assigned; nothing trims or
		/// pads them to the declared field lengths.
		/// </summary>
		private string _HIENM;
		
		private string _VERSION;
		
		private string _DATETO;
		
		private string _NODENAME;
		
		private string _NODENAME_NC;
		
		private string _NODENAME_EXT;
		
		private string _NODENAME_EXT_NC;
		
		private string _NIOBJNM;
		
		private string _NODETXT;
		
		/// <summary>
		/// HIENM takes bytes 0 to 29 in the single-width layout and 0 to 59 in the double-width
		/// one. In every RfcField of this structure Offset2 is twice Offset, Length2 is twice
		/// Length, and each Offset equals the previous field's Offset plus its Length.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIENM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string HIENM
		{
			get
			{
				return this._HIENM;
			}
			set
			{
				this._HIENM = value;
			}
		}
		
		/// <summary>
		/// VERSION starts at 30 because HIENM before it is 30 long. Changing any Length here means
		/// shifting every later Offset and Offset2 as well as the structure's total Length and
		/// Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VERSION")]
		[SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=30, Offset2=60)]
		public string VERSION
		{
			get
			{
				return this._VERSION;
			}
			set
			{
				this._VERSION = value;
			}
		}
		
		/// <summary>
		/// The field is typed RFCTYPE_DATE with 8 characters but is held as a plain string, so
		/// callers read and write its text form rather than a DateTime.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DATETO")]
		[SAP.Connector.RfcFieldAttribute(AbapName="DATETO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_DATE, Length=8, Length2=16, Offset=33, Offset2=66)]
		public string DATETO
		{
			get
			{
				return this._DATETO;
			}
			set
			{
				this._DATETO = value;
			}
		}
		
		/// <summary>
		/// Offset 41 follows from DATETO: 33 + 8 = 41, and in the double-width layout 66 + 16 = 82.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NODENAME")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NODENAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=41, Offset2=82)]
		public string NODENAME
		{
			get
			{
				return this._NODENAME;
			}
			set
			{
				this._NODENAME = value;
			}
		}
		
		/// <summary>
		/// The XML element name is spelled differently from both the property and the AbapName, so
		/// XmlSerializer output and input use that spelling; renaming the property does not change
		/// it.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NODENAME_--5fNC")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NODENAME_NC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=73, Offset2=146)]
		public string NODENAME_NC
		{
			get
			{
				return this._NODENAME_NC;
			}
			set
			{
				this._NODENAME_NC = value;
			}
		}
		
		/// <summary>
		/// Like NODENAME_NC, the XML name differs from the property name; the 70-character field
		/// starts at 105 = 73 + 32.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NODENAME_--5fEXT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NODENAME_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=105, Offset2=210)]
		public string NODENAME_EXT
		{
			get
			{
				return this._NODENAME_EXT;
			}
			set
			{
				this._NODENAME_EXT = value;
			}
		}
		
		/// <summary>
		/// The offset follows the 70-character NODENAME_EXT field: 105 + 70 = 175 and 210 + 140 =
		/// 350.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NODENAME_--5fEXT_--5fNC")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NODENAME_EXT_NC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=175, Offset2=350)]
		public string NODENAME_EXT_NC
		{
			get
			{
				return this._NODENAME_EXT_NC;
			}
			set
			{
				this._NODENAME_EXT_NC = value;
			}
		}
		
		/// <summary>
		/// NIOBJNM starts at 245 = 175 + 70.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NIOBJNM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NIOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=245, Offset2=490)]
		public string NIOBJNM
		{
			get
			{
				return this._NIOBJNM;
			}
			set
			{
				this._NIOBJNM = value;
			}
		}
		
		/// <summary>
		/// NODETXT is the last field: 275 + 60 = 335 and 550 + 120 = 670, which match the structure
		/// attribute's Length and Length2. A field appended after it must raise both totals.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("NODETXT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="NODETXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=275, Offset2=550)]
		public string NODETXT
		{
			get
			{
				return this._NODETXT;
			}
			set
			{
				this._NODETXT = value;
			}
		}
	}
	
	/// <summary>
	/// Source instance of table RSZ_X_NODET
	/// </summary>
	[System.Serializable()]
	public class RSZ_X_NODETTable : SAP.Connector.SAPTable
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_NODET
		/// </summary>
		public RSZ_X_NODETTable()
		{
		}
		
		/// <summary>
		/// GetElementType and CreateNewRow both name RSZ_X_NODET, matching the cast in the indexer.
		/// If one is changed without the others, rows of another type can reach that cast, which
		/// then throws InvalidCastException.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_NODET);
		}
		
		/// <summary>
		/// Create a new row
		/// </summary>
		/// <returns>New row object</returns>
		public override object CreateNewRow()
		{
			// A new row has every field null until it is assigned.
			return new RSZ_X_NODET();
		}
		
		/// <summary>
		/// Read access to individual rows
		/// </summary>
		public RSZ_X_NODET this[int index]
		{
			get
			{
				// Reads from the inherited List and casts the element, so an element of any other
				// type throws InvalidCastException here rather than when it was stored.
				return ((RSZ_X_NODET)(this.List[index]));
			}
			set
			{
				// The setter stores the reference as given, including null, with no type or length
				// check beyond the parameter type.
				this.List[index] = value;
			}
		}
		
		/// <summary>
		/// Add a row to a table
		/// </summary>
		/// <param name="value">New row</param>
		public int Add(RSZ_X_NODET value)
		{
			// Returns the position the list assigned to the row, following the IList.Add contract,
			// so the result can be used with the indexer afterwards.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Insert a row in a table
		/// </summary>
		/// <param name="index">Insert position</param>
		/// <param name="value">New row</param>
		public void Insert(int index, RSZ_X_NODET value)
		{
			// Inserting moves the row previously at index, and every row after it, one position
			// up.
			this.List.Insert(index, value);
		}
		
		/// <summary>
		/// Return index of a row
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Index of row in the table</returns>
		public int IndexOf(RSZ_X_NODET value)
		{
			// Returns -1 when no element matches; matching uses the list's equality comparison for
			// rows.
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check to see whether a full row value exists in a table
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Row exists in table</returns>
		public bool Contains(RSZ_X_NODET value)
		{
			// Gives the same answer as IndexOf(value) >= 0, since both use the list's equality
			// comparison.
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Remove a row from a table
		/// </summary>
		/// <param name="value">Row to delete</param>
		public void Remove(RSZ_X_NODET value)
		{
			// Only the first element that compares equal to value is removed; later duplicates
			// stay.
			this.List.Remove(value);
		}
		
		/// <summary>
		/// Copy a table into an array
		/// </summary>
		/// <param name="array">Target array</param>
		/// <param name="index">Target array index</param>
		public void CopyTo(RSZ_X_NODET[] array, int index)
		{
			// Copies the rows in list order into array, starting at array[index], so the array
			// needs Count free slots from index onward.
			this.List.CopyTo(array, index);
		}
	}
	
	/// <summary>
	/// Instance of structure RSZ_X_OPERATOR
	/// </summary>
	[System.Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_OPERATOR", Length=106, Length2=212)]
	public class RSZ_X_OPERATOR : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_OPERATOR
		/// </summary>
		public RSZ_X_OPERATOR()
		{
		}
		
		/// <summary>
		/// Backing fields for the operator row; like the node row, they start as null.
		/// </summary>
		private string _OPERATOR;
		
		private string _OPGROUP;
		
		private string _ARGCOUNT;
		
		private string _PRIORITY;
		
		private string _ASSOCIATIV;
		
		private string _FUNCTION_FLAG;
		
		private string _FORCE_BRACKETS;
		
		private string _HIDDEN;
		
		private string _TXTLG;
		
		private string _LOIO;
		
		/// <summary>
		/// OPERATOR takes the first 5 characters; the following fields are packed directly after
		/// it, with no gaps.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OPERATOR")]
		[SAP.Connector.RfcFieldAttribute(AbapName="OPERATOR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=5, Length2=10, Offset=0, Offset2=0)]
		public string OPERATOR
		{
			get
			{
				return this._OPERATOR;
			}
			set
			{
				this._OPERATOR = value;
			}
		}
		
		/// <summary>
		/// OPGROUP starts at 5 because OPERATOR is 5 long; 3 characters, ending at 8.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OPGROUP")]
		[SAP.Connector.RfcFieldAttribute(AbapName="OPGROUP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=5, Offset2=10)]
		public string OPGROUP
		{
			get
			{
				return this._OPGROUP;
			}
			set
			{
				this._OPGROUP = value;
			}
		}
		
		/// <summary>
		/// ARGCOUNT is a one-character CHAR field, not a number type, so any count it carries stays
		/// as text and any parsing is up to the caller.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ARGCOUNT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ARGCOUNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=8, Offset2=16)]
		public string ARGCOUNT
		{
			get
			{
				return this._ARGCOUNT;
			}
			set
			{
				this._ARGCOUNT = value;
			}
		}
		
		/// <summary>
		/// PRIORITY is also a one-character CHAR field at 9 and is compared as text, not as a
		/// number.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("PRIORITY")]
		[SAP.Connector.RfcFieldAttribute(AbapName="PRIORITY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=9, Offset2=18)]
		public string PRIORITY
		{
			get
			{
				return this._PRIORITY;
			}
			set
			{
				this._PRIORITY = value;
			}
		}
		
		/// <summary>
		/// Single-character field at 10, directly after PRIORITY.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ASSOCIATIV")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ASSOCIATIV", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=10, Offset2=20)]
		public string ASSOCIATIV
		{
			get
			{
				return this._ASSOCIATIV;
			}
			set
			{
				this._ASSOCIATIV = value;
			}
		}
		
		/// <summary>
		/// The XML element name is spelled differently from the property, so serialized XML keeps
		/// that spelling.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("FUNCTION_--5fFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="FUNCTION_FLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=11, Offset2=22)]
		public string FUNCTION_FLAG
		{
			get
			{
				return this._FUNCTION_FLAG;
			}
			set
			{
				this._FUNCTION_FLAG = value;
			}
		}
		
		/// <summary>
		/// One character at 12, with the same difference between XML name and property name as
		/// FUNCTION_FLAG.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("FORCE_--5fBRACKETS")]
		[SAP.Connector.RfcFieldAttribute(AbapName="FORCE_BRACKETS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=12, Offset2=24)]
		public string FORCE_BRACKETS
		{
			get
			{
				return this._FORCE_BRACKETS;
			}
			set
			{
				this._FORCE_BRACKETS = value;
			}
		}
		
		/// <summary>
		/// One character at 13, the last of the run of one-character fields that starts at offset
		/// 8.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIDDEN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=13, Offset2=26)]
		public string HIDDEN
		{
			get
			{
				return this._HIDDEN;
			}
			set
			{
				this._HIDDEN = value;
			}
		}
		
		/// <summary>
		/// TXTLG begins at 14 = 13 + 1 and spans 60 characters, ending at 74.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TXTLG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="TXTLG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=14, Offset2=28)]
		public string TXTLG
		{
			get
			{
				return this._TXTLG;
			}
			set
			{
				this._TXTLG = value;
			}
		}
		
		/// <summary>
		/// LOIO closes the structure: 74 + 32 = 106 and 148 + 64 = 212, matching the RfcStructure
		/// totals.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOIO")]
		[SAP.Connector.RfcFieldAttribute(AbapName="LOIO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=74, Offset2=148)]
		public string LOIO
		{
			get
			{
				return this._LOIO;
			}
			set
			{
				this._LOIO = value;
			}
		}
	}
	
	/// <summary>
	/// Source instance of table RSZ_X_OPERATOR
	/// </summary>
	[System.Serializable()]
	public class RSZ_X_OPERATORTable : SAP.Connector.SAPTable
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_OPERATOR
		/// </summary>
		public RSZ_X_OPERATORTable()
		{
		}
		
		/// <summary>
		/// Same pairing of row type and factory as in the node table, here for RSZ_X_OPERATOR. The
		/// indexer's cast depends on the two staying in step.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_OPERATOR);
		}
		
		/// <summary>
		/// Create a new row
		/// </summary>
		/// <returns>New row object</returns>
		public override object CreateNewRow()
		{
			// Returns an operator row with all fields null.
			return new RSZ_X_OPERATOR();
		}
		
		/// <summary>
		/// Read access to individual rows
		/// </summary>
		public RSZ_X_OPERATOR this[int index]
		{
			get
			{
				// An element that is not an RSZ_X_OPERATOR makes this cast throw
				// InvalidCastException.
				return ((RSZ_X_OPERATOR)(this.List[index]));
			}
			set
			{
				this.List[index] = value;
			}
		}
		
		/// <summary>
		/// Add a row to a table
		/// </summary>
		/// <param name="value">New row</param>
		public int Add(RSZ_X_OPERATOR value)
		{
			// The returned value is the new row's position in the list.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Insert a row in a table
		/// </summary>
		/// <param name="index">Insert position</param>
		/// <param name="value">New row</param>
		public void Insert(int index, RSZ_X_OPERATOR value)
		{
			// Rows at index and above move up by one.
			this.List.Insert(index, value);
		}
		
		/// <summary>
		/// Return index of a row
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Index of row in the table</returns>
		public int IndexOf(RSZ_X_OPERATOR value)
		{
			// Returns -1 if the row is absent.
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check to see whether a full row value exists in a table
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Row exists in table</returns>
		public bool Contains(RSZ_X_OPERATOR value)
		{
			// True exactly when IndexOf would return a non-negative position.
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Remove a row from a table
		/// </summary>
		/// <param name="value">Row to delete</param>
		public void Remove(RSZ_X_OPERATOR value)
		{
			// Removes the first element that compares equal to value.
			this.List.Remove(value);
		}
		
		/// <summary>
		/// Copy a table into an array
		/// </summary>
		/// <param name="array">Target array</param>
		/// <param name="index">Target array index</param>
		public void CopyTo(RSZ_X_OPERATOR[] array, int index)
		{
			// Writes rows in list order beginning at array[index].
			this.List.CopyTo(array, index);
		}
	}
	
	/// <summary>
	/// Instance of structure RSZ_X_RANGE
	/// </summary>
	[System.Serializable()]
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_RANGE", Length=579, Length2=1158)]
	public class RSZ_X_RANGE : SAP.Connector.SAPStructure
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_RANGE
		/// </summary>
		public RSZ_X_RANGE()
		{
		}
		
		/// <summary>
		/// Backing fields for the range row; as in the other rows, each starts as null.
		/// </summary>
		private string _ELTUID;
		
		private string _IOBJNM;
		
		private string _ENUM;
		
		private string _FACIOBJNM;
		
		private string _ATTRINM;
		
		private string _TERM;
		
		private string _FACTOR;
		
		private string _FACTORTYPE;
		
		private string _SELTP;
		
		private string _SIGN;
		
		private string _OPT;
		
		private string _LOW;
		
		private string _HIGH;
		
		private string _LOWFLAG;
		
		private string _SHIFTLOW;
		
		private string _HIGHFLAG;
		
		private string _SHIFTHIGH;
		
		private string _LOWTXTLG;
		
		private string _HIGHTXTLG;
		
		private string _HIENM;
		
		private string _HIENMFLAG;
		
		private string _HIETXTLG;
		
		private string _VERSION;
		
		private string _VERSIONFLAG;
		
		private string _DATETO;
		
		private string _DATETOFLAG;
		
		private string _WAERS;
		
		private string _MEEHT;
		
		private string _CHAPRSNT;
		
		private string _ALERTLEVEL;
		
		private string _SOTP;
		
		private string _THJT;
		
		/// <summary>
		/// ELTUID spans bytes 0 to 24; like the other structures, each later Offset is the previous
		/// Offset plus its Length, and the double-width values are twice the single-width ones.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ELTUID")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ELTUID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
		public string ELTUID
		{
			get
			{
				return this._ELTUID;
			}
			set
			{
				this._ELTUID = value;
			}
		}
		
		/// <summary>
		/// IOBJNM starts at 25, right after the 25-character ELTUID.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=25, Offset2=50)]
		public string IOBJNM
		{
			get
			{
				return this._IOBJNM;
			}
			set
			{
				this._IOBJNM = value;
			}
		}
		
		/// <summary>
		/// ENUM is an RFCTYPE_NUM field of 4 characters but is held as a string; the same holds for
		/// TERM, FACTOR, FACTORTYPE, SELTP, every *FLAG field and ALERTLEVEL, so any numeric
		/// parsing is up to the caller.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ENUM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ENUM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=55, Offset2=110)]
		public string ENUM
		{
			get
			{
				return this._ENUM;
			}
			set
			{
				this._ENUM = value;
			}
		}
		
		/// <summary>
		/// FACIOBJNM begins at 59 = 55 + 4.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("FACIOBJNM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="FACIOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=59, Offset2=118)]
		public string FACIOBJNM
		{
			get
			{
				return this._FACIOBJNM;
			}
			set
			{
				this._FACIOBJNM = value;
			}
		}
		
		/// <summary>
		/// ATTRINM begins at 89 = 59 + 30.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ATTRINM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ATTRINM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=89, Offset2=178)]
		public string ATTRINM
		{
			get
			{
				return this._ATTRINM;
			}
			set
			{
				this._ATTRINM = value;
			}
		}
		
		/// <summary>
		/// Another 4-character NUM field, at 119 = 89 + 30.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TERM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="TERM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=119, Offset2=238)]
		public string TERM
		{
			get
			{
				return this._TERM;
			}
			set
			{
				this._TERM = value;
			}
		}
		
		/// <summary>
		/// Numeric text at 123 = 119 + 4, stored as a string.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("FACTOR")]
		[SAP.Connector.RfcFieldAttribute(AbapName="FACTOR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=123, Offset2=246)]
		public string FACTOR
		{
			get
			{
				return this._FACTOR;
			}
			set
			{
				this._FACTOR = value;
			}
		}
		
		/// <summary>
		/// Single-digit NUM field at 127.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("FACTORTYPE")]
		[SAP.Connector.RfcFieldAttribute(AbapName="FACTORTYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=127, Offset2=254)]
		public string FACTORTYPE
		{
			get
			{
				return this._FACTORTYPE;
			}
			set
			{
				this._FACTORTYPE = value;
			}
		}
		
		/// <summary>
		/// Single-digit NUM field at 128, immediately after FACTORTYPE.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SELTP")]
		[SAP.Connector.RfcFieldAttribute(AbapName="SELTP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=128, Offset2=256)]
		public string SELTP
		{
			get
			{
				return this._SELTP;
			}
			set
			{
				this._SELTP = value;
			}
		}
		
		/// <summary>
		/// One CHAR character at 129, followed by the 2-character OPT.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SIGN")]
		[SAP.Connector.RfcFieldAttribute(AbapName="SIGN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=129, Offset2=258)]
		public string SIGN
		{
			get
			{
				return this._SIGN;
			}
			set
			{
				this._SIGN = value;
			}
		}
		
		/// <summary>
		/// OPT is 2 characters at 130, so LOW starts at 132.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OPT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="OPT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=130, Offset2=260)]
		public string OPT
		{
			get
			{
				return this._OPT;
			}
			set
			{
				this._OPT = value;
			}
		}
		
		/// <summary>
		/// LOW and HIGH are 70 characters each; LOW spans 132 to 201 and HIGH starts at 202 = 132 +
		/// 70.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOW")]
		[SAP.Connector.RfcFieldAttribute(AbapName="LOW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=132, Offset2=264)]
		public string LOW
		{
			get
			{
				return this._LOW;
			}
			set
			{
				this._LOW = value;
			}
		}
		
		/// <summary>
		/// HIGH ends at 271, so the next field starts at 272.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGH")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIGH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=202, Offset2=404)]
		public string HIGH
		{
			get
			{
				return this._HIGH;
			}
			set
			{
				this._HIGH = value;
			}
		}
		
		/// <summary>
		/// LOWFLAG is a one-digit NUM field at 272 = 202 + 70.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOWFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="LOWFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=272, Offset2=544)]
		public string LOWFLAG
		{
			get
			{
				return this._LOWFLAG;
			}
			set
			{
				this._LOWFLAG = value;
			}
		}
		
		/// <summary>
		/// SHIFTLOW is 10 CHAR characters at 273, directly after LOWFLAG.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SHIFTLOW")]
		[SAP.Connector.RfcFieldAttribute(AbapName="SHIFTLOW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=273, Offset2=546)]
		public string SHIFTLOW
		{
			get
			{
				return this._SHIFTLOW;
			}
			set
			{
				this._SHIFTLOW = value;
			}
		}
		
		/// <summary>
		/// HIGHFLAG sits at 283 = 273 + 10, mirroring LOWFLAG.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGHFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIGHFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=283, Offset2=566)]
		public string HIGHFLAG
		{
			get
			{
				return this._HIGHFLAG;
			}
			set
			{
				this._HIGHFLAG = value;
			}
		}
		
		/// <summary>
		/// SHIFTHIGH is 10 characters at 284, mirroring SHIFTLOW.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SHIFTHIGH")]
		[SAP.Connector.RfcFieldAttribute(AbapName="SHIFTHIGH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=284, Offset2=568)]
		public string SHIFTHIGH
		{
			get
			{
				return this._SHIFTHIGH;
			}
			set
			{
				this._SHIFTHIGH = value;
			}
		}
		
		/// <summary>
		/// LOWTXTLG is 60 characters at 294 = 284 + 10.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOWTXTLG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="LOWTXTLG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=294, Offset2=588)]
		public string LOWTXTLG
		{
			get
			{
				return this._LOWTXTLG;
			}
			set
			{
				this._LOWTXTLG = value;
			}
		}
		
		/// <summary>
		/// HIGHTXTLG follows at 354 = 294 + 60.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGHTXTLG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIGHTXTLG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=354, Offset2=708)]
		public string HIGHTXTLG
		{
			get
			{
				return this._HIGHTXTLG;
			}
			set
			{
				this._HIGHTXTLG = value;
			}
		}
		
		/// <summary>
		/// HIENM keeps the 30-character width it has in RSZ_X_NODET but sits at 414 here.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIENM")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=414, Offset2=828)]
		public string HIENM
		{
			get
			{
				return this._HIENM;
			}
			set
			{
				this._HIENM = value;
			}
		}
		
		/// <summary>
		/// One-digit NUM field at 444 = 414 + 30.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIENMFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIENMFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=444, Offset2=888)]
		public string HIENMFLAG
		{
			get
			{
				return this._HIENMFLAG;
			}
			set
			{
				this._HIENMFLAG = value;
			}
		}
		
		/// <summary>
		/// HIETXTLG is 60 characters at 445.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIETXTLG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="HIETXTLG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=445, Offset2=890)]
		public string HIETXTLG
		{
			get
			{
				return this._HIETXTLG;
			}
			set
			{
				this._HIETXTLG = value;
			}
		}
		
		/// <summary>
		/// VERSION is 25 characters here, but only 3 in RSZ_X_NODET, so copying a value from this
		/// row into a node row crosses those widths.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VERSION")]
		[SAP.Connector.RfcFieldAttribute(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=505, Offset2=1010)]
		public string VERSION
		{
			get
			{
				return this._VERSION;
			}
			set
			{
				this._VERSION = value;
			}
		}
		
		/// <summary>
		/// One-digit NUM field at 530 = 505 + 25.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VERSIONFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="VERSIONFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=530, Offset2=1060)]
		public string VERSIONFLAG
		{
			get
			{
				return this._VERSIONFLAG;
			}
			set
			{
				this._VERSIONFLAG = value;
			}
		}
		
		/// <summary>
		/// DATETO here is a 25-character CHAR field, unlike the 8-character DATE field of the same
		/// name in RSZ_X_NODET; values are not interchangeable by width.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DATETO")]
		[SAP.Connector.RfcFieldAttribute(AbapName="DATETO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=531, Offset2=1062)]
		public string DATETO
		{
			get
			{
				return this._DATETO;
			}
			set
			{
				this._DATETO = value;
			}
		}
		
		/// <summary>
		/// One-digit NUM field at 556 = 531 + 25.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DATETOFLAG")]
		[SAP.Connector.RfcFieldAttribute(AbapName="DATETOFLAG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=556, Offset2=1112)]
		public string DATETOFLAG
		{
			get
			{
				return this._DATETOFLAG;
			}
			set
			{
				this._DATETOFLAG = value;
			}
		}
		
		/// <summary>
		/// WAERS is 5 characters at 557.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("WAERS")]
		[SAP.Connector.RfcFieldAttribute(AbapName="WAERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=5, Length2=10, Offset=557, Offset2=1114)]
		public string WAERS
		{
			get
			{
				return this._WAERS;
			}
			set
			{
				this._WAERS = value;
			}
		}
		
		/// <summary>
		/// MEEHT is 3 characters at 562 = 557 + 5.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("MEEHT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="MEEHT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=562, Offset2=1124)]
		public string MEEHT
		{
			get
			{
				return this._MEEHT;
			}
			set
			{
				this._MEEHT = value;
			}
		}
		
		/// <summary>
		/// One CHAR character at 565.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHAPRSNT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="CHAPRSNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=565, Offset2=1130)]
		public string CHAPRSNT
		{
			get
			{
				return this._CHAPRSNT;
			}
			set
			{
				this._CHAPRSNT = value;
			}
		}
		
		/// <summary>
		/// ALERTLEVEL is a 2-digit NUM field at 566, held as a string.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ALERTLEVEL")]
		[SAP.Connector.RfcFieldAttribute(AbapName="ALERTLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=566, Offset2=1132)]
		public string ALERTLEVEL
		{
			get
			{
				return this._ALERTLEVEL;
			}
			set
			{
				this._ALERTLEVEL = value;
			}
		}
		
		/// <summary>
		/// One CHAR character at 568 = 566 + 2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SOTP")]
		[SAP.Connector.RfcFieldAttribute(AbapName="SOTP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=568, Offset2=1136)]
		public string SOTP
		{
			get
			{
				return this._SOTP;
			}
			set
			{
				this._SOTP = value;
			}
		}
		
		/// <summary>
		/// THJT is the last field: 569 + 10 = 579 and 1138 + 20 = 1158, matching the structure's
		/// Length and Length2. Any field added after it must raise both totals.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("THJT")]
		[SAP.Connector.RfcFieldAttribute(AbapName="THJT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=569, Offset2=1138)]
		public string THJT
		{
			get
			{
				return this._THJT;
			}
			set
			{
				this._THJT = value;
			}
		}
	}
	
	/// <summary>
	/// Source instance of table RSZ_X_RANGE
	/// </summary>
	[System.Serializable()]
	public class RSZ_X_RANGETable : SAP.Connector.SAPTable
	{
		
		/// <summary>
		/// Initialize structure RSZ_X_RANGE
		/// </summary>
		public RSZ_X_RANGETable()
		{
		}
		
		/// <summary>
		/// Names RSZ_X_RANGE as the row type, matching CreateNewRow and the cast in the indexer.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_RANGE);
		}
		
		/// <summary>
		/// Create a new row
		/// </summary>
		/// <returns>New row object</returns>
		public override object CreateNewRow()
		{
			// Returns a range row whose fields are all null.
			return new RSZ_X_RANGE();
		}
		
		/// <summary>
		/// Read access to individual rows
		/// </summary>
		public RSZ_X_RANGE this[int index]
		{
			get
			{
				// Throws InvalidCastException if the stored element is not an RSZ_X_RANGE.
				return ((RSZ_X_RANGE)(this.List[index]));
			}
			set
			{
				this.List[index] = value;
			}
		}
		
		/// <summary>
		/// Add a row to a table
		/// </summary>
		/// <param name="value">New row</param>
		public int Add(RSZ_X_RANGE value)
		{
			// Returns the index the list gave the appended row.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Insert a row in a table
		/// </summary>
		/// <param name="index">Insert position</param>
		/// <param name="value">New row</param>
		public void Insert(int index, RSZ_X_RANGE value)
		{
			// Rows from index onward shift up by one position.
			this.List.Insert(index, value);
		}
		
		/// <summary>
		/// Return index of a row
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Index of row in the table</returns>
		public int IndexOf(RSZ_X_RANGE value)
		{
			// Returns -1 when no element compares equal.
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check to see whether a full row value exists in a table
		/// </summary>
		/// <param name="value">Row to search</param>
		/// <returns>Row exists in table</returns>
		public bool Contains(RSZ_X_RANGE value)
		{
			// Uses the same equality comparison as IndexOf.
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Remove a row from a table
		/// </summary>
		/// <param name="value">Row to delete</param>
		public void Remove(RSZ_X_RANGE value)
		{
			// Only the first matching element is removed.
			this.List.Remove(value);
		}
		
		/// <summary>
		/// Copy a table into an array
		/// </summary>
		/// <param name="array">Target array</param>
		/// <param name="index">Target array index</param>
		public void CopyTo(RSZ_X_RANGE[] array, int index)
		{
			// Fills array from position index in list order; the array must hold Count more
			// elements from there.
			this.List.CopyTo(array, index);
		}
	}
}
