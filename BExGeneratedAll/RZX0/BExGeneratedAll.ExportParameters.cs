/*
 * Mirrors a set of fixed-layout ABAP structures for the SAP .NET Connector. Each structure class
 * keeps its fields as strings. RfcField attributes give each field's position and width in the
 * flat record, and XmlElement attributes name it for XML serialization. Each field carries two
 * layouts, Offset/Length and Offset2/Length2, and in every field here the second is exactly double
 * the first; each RfcStructure Length equals the end of its last field. Most structures are
 * followed by a table class derived from SAPTable that reports its row type and wraps the
 * inherited untyped List with typed accessors.
 */
using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
		/// <summary>
		/// A record with a single one-character field, DUMMY, so the structure Length of 1 (2 in
		/// the doubled layout) is exactly that field's offset plus length. If fields are added,
		/// both Length values must grow to match the new end.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_HLVL_GET", Length=1, Length2=2)]
		public class RSZX_EPAR_HLVL_GET: SAPStructure
		{
			/// <summary>
			/// Stays null until assigned, because the constructor sets nothing.
			/// </summary>
			private string _DUMMY;
			
			/// <summary>
			/// The XML element name equals the ABAP name here because the name has no underscore.
			/// RFCTYPE_CHAR marks fixed-width character data, and Length=1 allows one character.
			/// </summary>
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			/// <summary>
			/// A public parameterless constructor is what XmlSerializer needs to rebuild the
			/// object, and it is also what CreateNewRow calls in the table class.
			/// </summary>
			public RSZX_EPAR_HLVL_GET()
			{
			}
		}
	
		/// <summary>
		/// Typed collection of RSZX_EPAR_HLVL_GET rows over SAPTable's untyped List. The typed
		/// members only narrow the parameter types. Objects of other types can still reach List
		/// through the base class, and the indexer would then fail.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_HLVL_GETTable: SAPTable
		{
			/// <summary>
			/// Lets the base class learn the row type at run time without the generic parameter
			/// this class does not have.
			/// </summary>
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_HLVL_GET);
			}
			
			/// <summary>
			/// Returns a fresh row whose fields are all null, since the constructor assigns
			/// nothing.
			/// </summary>
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_HLVL_GET();
			}

			/// <summary>
			/// The getter casts, so it throws InvalidCastException if the slot holds an object of
			/// another type. The setter stores the given row in that slot without copying it.
			/// </summary>
			public RSZX_EPAR_HLVL_GET this[int index]
			{
				get{ return (RSZX_EPAR_HLVL_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			/// <summary>
			/// Returns the position of the new row as reported by List.Add. On an empty table the
			/// first Add returns 0, and the next returns 1.
			/// </summary>
			public int Add(RSZX_EPAR_HLVL_GET value) 
			{
				return this.List.Add(value);
			}

			/// <summary>
			/// Rows at index and beyond move up by one position.
			/// </summary>
			public void Insert(int index, RSZX_EPAR_HLVL_GET value)
			{
				this.List.Insert(index, value);
			}

			/// <summary>
			/// Returns -1 when the row is not found.
			/// </summary>
			public int IndexOf(RSZX_EPAR_HLVL_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_HLVL_GET value)
			{
				return this.List.Contains(value);
			}

			/// <summary>
			/// Removes the first matching row; if none matches, the table is left unchanged.
			/// </summary>
			public void Remove(RSZX_EPAR_HLVL_GET value)
			{
				this.List.Remove(value);
			}

			/// <summary>
			/// Copies every row into array starting at index, so the array needs at least index
			/// plus the row count slots.
			/// </summary>
			public void CopyTo(RSZX_EPAR_HLVL_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// Twenty-one one-character flags sit at offsets 0 through 20, followed by MASK_DATE with
		/// 20 characters at offset 21. That gives 21 + 20 = 41 for Length, and in the doubled
		/// layout 42 + 40 = 82 for Length2.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_I4SEL_GET", Length=41, Length2=82)]
		public class RSZX_EPAR_I4SEL_GET: SAPStructure
		{
			
			/// <summary>
			/// The backing fields are declared in the same order as their record offsets, which
			/// makes the layout easy to check against the attributes below.
			/// </summary>
			private string _CHAVL_MULTI;
			
			private string _HNODE_MULTI;
			
			private string _RANGE_MULTI;
			
			private string _PATTERN_MULTI;
			
			private string _EMPTYSEL_ALLOWED;
			
			private string _CHAVL_EXCLUDE;
			
			private string _HNODE_EXCLUDE;
			
			private string _RANGE_EXCLUDE;
			
			private string _PATTERN_EXCLUDE;
			
			private string _VARSALLOWED;
			
			private string _FILTERALLOWED;
			
			private string _OPT_FIRSTN_ENABLE;
			
			private string _OPT_FIRSTN_INITVAL;
			
			private string _OPT_AUTH_ENABLE;
			
			private string _OPT_AUTH_INITVAL;
			
			private string _OPT_FACTS_ENABLE;
			
			private string _OPT_FACTS_INITVAL;
			
			private string _OPT_INFOCUBE_ENABLE;
			
			private string _OPT_INFOCUBE_INITVAL;
			
			private string _CHAVLTEXTTYPE;
			
			private string _SYLANGU;
			
			private string _MASK_DATE;
			
			/// <summary>
			/// For names that contain underscores, the XML element name is written in an escaped
			/// form rather than the plain ABAP name. XML exchanged through this class must
			/// therefore use these exact element names.
			/// </summary>
			[XmlElement("CHAVL_--5fMULTI")]
			[RfcField(AbapName="CHAVL_MULTI", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string CHAVL_MULTI
			{
				get { return this._CHAVL_MULTI;}
				set { this._CHAVL_MULTI = value;}
			}
			
			/// <summary>
			/// Each flag takes one character, so each Offset is the previous one plus 1, and each
			/// Offset2 is the previous one plus 2.
			/// </summary>
			[XmlElement("HNODE_--5fMULTI")]
			[RfcField(AbapName="HNODE_MULTI", Offset=1, Offset2=2, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string HNODE_MULTI
			{
				get { return this._HNODE_MULTI;}
				set { this._HNODE_MULTI = value;}
			}
			
			[XmlElement("RANGE_--5fMULTI")]
			[RfcField(AbapName="RANGE_MULTI", Offset=2, Offset2=4, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string RANGE_MULTI
			{
				get { return this._RANGE_MULTI;}
				set { this._RANGE_MULTI = value;}
			}
			
			[XmlElement("PATTERN_--5fMULTI")]
			[RfcField(AbapName="PATTERN_MULTI", Offset=3, Offset2=6, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string PATTERN_MULTI
			{
				get { return this._PATTERN_MULTI;}
				set { this._PATTERN_MULTI = value;}
			}
			
			[XmlElement("EMPTYSEL_--5fALLOWED")]
			[RfcField(AbapName="EMPTYSEL_ALLOWED", Offset=4, Offset2=8, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string EMPTYSEL_ALLOWED
			{
				get { return this._EMPTYSEL_ALLOWED;}
				set { this._EMPTYSEL_ALLOWED = value;}
			}
			
			[XmlElement("CHAVL_--5fEXCLUDE")]
			[RfcField(AbapName="CHAVL_EXCLUDE", Offset=5, Offset2=10, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string CHAVL_EXCLUDE
			{
				get { return this._CHAVL_EXCLUDE;}
				set { this._CHAVL_EXCLUDE = value;}
			}
			
			[XmlElement("HNODE_--5fEXCLUDE")]
			[RfcField(AbapName="HNODE_EXCLUDE", Offset=6, Offset2=12, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string HNODE_EXCLUDE
			{
				get { return this._HNODE_EXCLUDE;}
				set { this._HNODE_EXCLUDE = value;}
			}
			
			[XmlElement("RANGE_--5fEXCLUDE")]
			[RfcField(AbapName="RANGE_EXCLUDE", Offset=7, Offset2=14, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string RANGE_EXCLUDE
			{
				get { return this._RANGE_EXCLUDE;}
				set { this._RANGE_EXCLUDE = value;}
			}
			
			[XmlElement("PATTERN_--5fEXCLUDE")]
			[RfcField(AbapName="PATTERN_EXCLUDE", Offset=8, Offset2=16, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string PATTERN_EXCLUDE
			{
				get { return this._PATTERN_EXCLUDE;}
				set { this._PATTERN_EXCLUDE = value;}
			}
			
			/// <summary>
			/// This name has no underscore, so its element name is the plain ABAP name.
			/// </summary>
			[XmlElement("VARSALLOWED")]
			[RfcField(AbapName="VARSALLOWED", Offset=9, Offset2=18, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string VARSALLOWED
			{
				get { return this._VARSALLOWED;}
				set { this._VARSALLOWED = value;}
			}
			
			[XmlElement("FILTERALLOWED")]
			[RfcField(AbapName="FILTERALLOWED", Offset=10, Offset2=20, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string FILTERALLOWED
			{
				get { return this._FILTERALLOWED;}
				set { this._FILTERALLOWED = value;}
			}
			
			/// <summary>
			/// The enable and initial-value options come in pairs at neighbouring offsets: FIRSTN
			/// at 11–12, AUTH at 13–14, FACTS at 15–16 and INFOCUBE at 17–18.
			/// </summary>
			[XmlElement("OPT_--5fFIRSTN_--5fENABLE")]
			[RfcField(AbapName="OPT_FIRSTN_ENABLE", Offset=11, Offset2=22, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_FIRSTN_ENABLE
			{
				get { return this._OPT_FIRSTN_ENABLE;}
				set { this._OPT_FIRSTN_ENABLE = value;}
			}
			
			[XmlElement("OPT_--5fFIRSTN_--5fINITVAL")]
			[RfcField(AbapName="OPT_FIRSTN_INITVAL", Offset=12, Offset2=24, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_FIRSTN_INITVAL
			{
				get { return this._OPT_FIRSTN_INITVAL;}
				set { this._OPT_FIRSTN_INITVAL = value;}
			}
			
			[XmlElement("OPT_--5fAUTH_--5fENABLE")]
			[RfcField(AbapName="OPT_AUTH_ENABLE", Offset=13, Offset2=26, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_AUTH_ENABLE
			{
				get { return this._OPT_AUTH_ENABLE;}
				set { this._OPT_AUTH_ENABLE = value;}
			}
			
			[XmlElement("OPT_--5fAUTH_--5fINITVAL")]
			[RfcField(AbapName="OPT_AUTH_INITVAL", Offset=14, Offset2=28, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_AUTH_INITVAL
			{
				get { return this._OPT_AUTH_INITVAL;}
				set { this._OPT_AUTH_INITVAL = value;}
			}
			
			[XmlElement("OPT_--5fFACTS_--5fENABLE")]
			[RfcField(AbapName="OPT_FACTS_ENABLE", Offset=15, Offset2=30, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_FACTS_ENABLE
			{
				get { return this._OPT_FACTS_ENABLE;}
				set { this._OPT_FACTS_ENABLE = value;}
			}
			
			[XmlElement("OPT_--5fFACTS_--5fINITVAL")]
			[RfcField(AbapName="OPT_FACTS_INITVAL", Offset=16, Offset2=32, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_FACTS_INITVAL
			{
				get { return this._OPT_FACTS_INITVAL;}
				set { this._OPT_FACTS_INITVAL = value;}
			}
			
			[XmlElement("OPT_--5fINFOCUBE_--5fENABLE")]
			[RfcField(AbapName="OPT_INFOCUBE_ENABLE", Offset=17, Offset2=34, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_INFOCUBE_ENABLE
			{
				get { return this._OPT_INFOCUBE_ENABLE;}
				set { this._OPT_INFOCUBE_ENABLE = value;}
			}
			
			[XmlElement("OPT_--5fINFOCUBE_--5fINITVAL")]
			[RfcField(AbapName="OPT_INFOCUBE_INITVAL", Offset=18, Offset2=36, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string OPT_INFOCUBE_INITVAL
			{
				get { return this._OPT_INFOCUBE_INITVAL;}
				set { this._OPT_INFOCUBE_INITVAL = value;}
			}
			
			[XmlElement("CHAVLTEXTTYPE")]
			[RfcField(AbapName="CHAVLTEXTTYPE", Offset=19, Offset2=38, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string CHAVLTEXTTYPE
			{
				get { return this._CHAVLTEXTTYPE;}
				set { this._CHAVLTEXTTYPE = value;}
			}
			
			/// <summary>
			/// This is the last one-character field, at offset 20, so the next free position is 21.
			/// </summary>
			[XmlElement("SYLANGU")]
			[RfcField(AbapName="SYLANGU", Offset=20, Offset2=40, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string SYLANGU
			{
				get { return this._SYLANGU;}
				set { this._SYLANGU = value;}
			}
			
			/// <summary>
			/// The only multi-character field in this structure. It starts at 21, which is 21 flags
			/// times one character, and ends at 41, the structure Length. Offset2 42 and Length2 40
			/// are those numbers doubled. Values longer than 20 characters do not fit the declared
			/// width.
			/// </summary>
			[XmlElement("MASK_--5fDATE")]
			[RfcField(AbapName="MASK_DATE", Offset=21, Offset2=42, Length=20, Length2=40, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string MASK_DATE
			{
				get { return this._MASK_DATE;}
				set { this._MASK_DATE = value;}
			}
			
			/// <summary>
			/// Leaves all twenty-two fields null.
			/// </summary>
			public RSZX_EPAR_I4SEL_GET()
			{
			}
		}
	
		/// <summary>
		/// Same typed wrapper pattern as the first table class, here for RSZX_EPAR_I4SEL_GET rows.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_I4SEL_GETTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_I4SEL_GET);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_I4SEL_GET();
			}

			/// <summary>
			/// The getter casts the stored object to RSZX_EPAR_I4SEL_GET and throws
			/// InvalidCastException if the slot holds anything else.
			/// </summary>
			public RSZX_EPAR_I4SEL_GET this[int index]
			{
				get{ return (RSZX_EPAR_I4SEL_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_I4SEL_GET value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_I4SEL_GET value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_I4SEL_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_I4SEL_GET value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_I4SEL_GET value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_I4SEL_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// Same one-field DUMMY layout as RSZX_EPAR_HLVL_GET: one character, with Length 1 and
		/// Length2 2.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_IC_LIST_GET", Length=1, Length2=2)]
		public class RSZX_EPAR_IC_LIST_GET: SAPStructure
		{
			private string _DUMMY;
			
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			public RSZX_EPAR_IC_LIST_GET()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_IC_LIST_GET rows. CreateNewRow supplies empty rows and
		/// GetElementType reports the row type to the base class.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_IC_LIST_GETTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_IC_LIST_GET);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_IC_LIST_GET();
			}

			public RSZX_EPAR_IC_LIST_GET this[int index]
			{
				get{ return (RSZX_EPAR_IC_LIST_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_IC_LIST_GET value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_IC_LIST_GET value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_IC_LIST_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_IC_LIST_GET value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_IC_LIST_GET value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_IC_LIST_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// Another one-character DUMMY record, with the same offsets and lengths as the other DUMMY
		/// structures in this file.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_MEMBER_TEXT_GET", Length=1, Length2=2)]
		public class RSZX_EPAR_MEMBER_TEXT_GET: SAPStructure
		{
			private string _DUMMY;
			
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			public RSZX_EPAR_MEMBER_TEXT_GET()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_MEMBER_TEXT_GET rows; it follows the same pattern as the
		/// other table classes.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_MEMBER_TEXT_GETTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_MEMBER_TEXT_GET);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_MEMBER_TEXT_GET();
			}

			public RSZX_EPAR_MEMBER_TEXT_GET this[int index]
			{
				get{ return (RSZX_EPAR_MEMBER_TEXT_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_MEMBER_TEXT_GET value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_MEMBER_TEXT_GET value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_MEMBER_TEXT_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_MEMBER_TEXT_GET value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_MEMBER_TEXT_GET value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_MEMBER_TEXT_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// One-character DUMMY record with Length 1 and Length2 2.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_MMTEXT_GET", Length=1, Length2=2)]
		public class RSZX_EPAR_MMTEXT_GET: SAPStructure
		{
			private string _DUMMY;
			
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			public RSZX_EPAR_MMTEXT_GET()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_MMTEXT_GET rows over the inherited List.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_MMTEXT_GETTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_MMTEXT_GET);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_MMTEXT_GET();
			}

			public RSZX_EPAR_MMTEXT_GET this[int index]
			{
				get{ return (RSZX_EPAR_MMTEXT_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_MMTEXT_GET value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_MMTEXT_GET value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_MMTEXT_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_MMTEXT_GET value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_MMTEXT_GET value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_MMTEXT_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// One-character DUMMY record, laid out the same as the other DUMMY structures.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_OPEN_DELETE", Length=1, Length2=2)]
		public class RSZX_EPAR_OPEN_DELETE: SAPStructure
		{
			private string _DUMMY;
			
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			public RSZX_EPAR_OPEN_DELETE()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_OPEN_DELETE rows. Its Add returns the new row's index, as in
		/// the other tables.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_OPEN_DELETETable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_OPEN_DELETE);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_OPEN_DELETE();
			}

			public RSZX_EPAR_OPEN_DELETE this[int index]
			{
				get{ return (RSZX_EPAR_OPEN_DELETE)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_OPEN_DELETE value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_OPEN_DELETE value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_OPEN_DELETE value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_OPEN_DELETE value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_OPEN_DELETE value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_OPEN_DELETE[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// One-character DUMMY record with offset 0 and width 1 (2 in the doubled layout).
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_OPEN_FIND", Length=1, Length2=2)]
		public class RSZX_EPAR_OPEN_FIND: SAPStructure
		{
			private string _DUMMY;
			
			[XmlElement("DUMMY")]
			[RfcField(AbapName="DUMMY", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string DUMMY
			{
				get { return this._DUMMY;}
				set { this._DUMMY = value;}
			}
			
			public RSZX_EPAR_OPEN_FIND()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_OPEN_FIND rows over the inherited List.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_OPEN_FINDTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_OPEN_FIND);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_OPEN_FIND();
			}

			public RSZX_EPAR_OPEN_FIND this[int index]
			{
				get{ return (RSZX_EPAR_OPEN_FIND)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_OPEN_FIND value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_OPEN_FIND value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_OPEN_FIND value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_OPEN_FIND value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_OPEN_FIND value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_OPEN_FIND[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// Same one-character size as the DUMMY records. The single field is HAS_PROPERTIES
		/// instead, so changing the record means changing both the field attribute and the
		/// structure Length.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_OPEN_PROP_GET", Length=1, Length2=2)]
		public class RSZX_EPAR_OPEN_PROP_GET: SAPStructure
		{
			private string _HAS_PROPERTIES;
			
			/// <summary>
			/// Its one character fills the whole record, from offset 0 to Length 1.
			/// </summary>
			[XmlElement("HAS_--5fPROPERTIES")]
			[RfcField(AbapName="HAS_PROPERTIES", Offset=0, Offset2=0, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string HAS_PROPERTIES
			{
				get { return this._HAS_PROPERTIES;}
				set { this._HAS_PROPERTIES = value;}
			}
			
			public RSZX_EPAR_OPEN_PROP_GET()
			{
			}
		}
	
		/// <summary>
		/// Typed wrapper for RSZX_EPAR_OPEN_PROP_GET rows.
		/// </summary>
		[Serializable()]
		public class RSZX_EPAR_OPEN_PROP_GETTable: SAPTable
		{
			public override Type GetElementType()
			{
				return typeof(RSZX_EPAR_OPEN_PROP_GET);
			}
			
			public override object CreateNewRow()
			{
				return new RSZX_EPAR_OPEN_PROP_GET();
			}

			public RSZX_EPAR_OPEN_PROP_GET this[int index]
			{
				get{ return (RSZX_EPAR_OPEN_PROP_GET)this.List[index];}
				set{ this.List[index] = value;}
			}

			public int Add(RSZX_EPAR_OPEN_PROP_GET value) 
			{
				return this.List.Add(value);
			}

			public void Insert(int index, RSZX_EPAR_OPEN_PROP_GET value)
			{
				this.List.Insert(index, value);
			}

			public int IndexOf(RSZX_EPAR_OPEN_PROP_GET value)
			{
				return this.List.IndexOf(value);
			}

			public bool Contains(RSZX_EPAR_OPEN_PROP_GET value)
			{
				return this.List.Contains(value);
			}

			public void Remove(RSZX_EPAR_OPEN_PROP_GET value)
			{
				this.List.Remove(value);
			}

			public void CopyTo(RSZX_EPAR_OPEN_PROP_GET[] array, int index)
			{
				this.List.CopyTo(array, index);
			}   
		}
	

		/// <summary>
		/// A two-position numeric field followed by three one-character flags gives 2 + 1 + 1 + 1 =
		/// 5 for Length, and 10 for Length2 in the doubled layout.
		/// </summary>
		[Serializable()]
		[RfcStructure(AbapName="RSZX_EPAR_OPEN_TREE_GET", Length=5, Length2=10)]
		public class RSZX_EPAR_OPEN_TREE_GET: SAPStructure
		{
			/// <summary>
			/// Held as a string even though the record field is RFCTYPE_NUM, so callers convert to
			/// and from numbers themselves.
			/// </summary>
			private string _GUID_COLINDEX;
			
			private string _ALLOW_FIND;
			
			private string _ALLOW_DELETE;
			
			private string _HAS_PROP_TEXTS;
			
			/// <summary>
			/// RFCTYPE_NUM is numeric text rather than a binary integer. Its width of two positions
			/// allows at most two digits.
			/// </summary>
			[XmlElement("GUID_--5fCOLINDEX")]
			[RfcField(AbapName="GUID_COLINDEX", Offset=0, Offset2=0, Length=2, Length2=4, RfcType=RFCTYPE.RFCTYPE_NUM)]
			public string GUID_COLINDEX
			{
				get { return this._GUID_COLINDEX;}
				set { this._GUID_COLINDEX = value;}
			}
			
			/// <summary>
			/// Starts at offset 2 because the numeric field before it takes two positions; in the
			/// doubled layout that becomes offset 4.
			/// </summary>
			[XmlElement("ALLOW_--5fFIND")]
			[RfcField(AbapName="ALLOW_FIND", Offset=2, Offset2=4, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string ALLOW_FIND
			{
				get { return this._ALLOW_FIND;}
				set { this._ALLOW_FIND = value;}
			}
			
			[XmlElement("ALLOW_--5fDELETE")]
			[RfcField(AbapName="ALLOW_DELETE", Offset=3, Offset2=6, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string ALLOW_DELETE
			{
				get { return this._ALLOW_DELETE;}
				set { this._ALLOW_DELETE = value;}
			}
			
			/// <summary>
			/// The last field, at offset 4, ends at 5, which is the structure Length.
			/// </summary>
			[XmlElement("HAS_--5fPROP_--5fTEXTS")]
			[RfcField(AbapName="HAS_PROP_TEXTS", Offset=4, Offset2=8, Length=1, Length2=2, RfcType=RFCTYPE.RFCTYPE_CHAR)]
			public string HAS_PROP_TEXTS
			{
				get { return this._HAS_PROP_TEXTS;}
				set { this._HAS_PROP_TEXTS = value;}
			}
			
			/// <summary>
			/// Leaves all four fields null until the caller or the connector assigns them.
			/// </summary>
			public RSZX_EPAR_OPEN_TREE_GET()
			{
			}
		}
	
}
