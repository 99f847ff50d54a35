using System;
using System.Xml;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS
{
	/// <summary>
	/// <para>SAP Abap Structure <b>RRX_MEM</b> as an element for the SAP RFC Function <b>RRX_NODE_DATA_GET</b>.</para>
	/// <para>Data stored in this structured column shows the members of a node that is to be used as a filter value.
	/// For each member specified, the node key is specified and it is indicated whether it is excluded from the filter quantity, as well as some additional information.</para>
	/// </summary>
	[RfcStructure(AbapName="RRX_MEM", Length=317, Length2=634)]
	[Serializable]
	public class RRX_MEM : SAPStructure {
		/// <summary>
		/// Field order matches the byte layout declared below. Each Offset is the previous Offset
		/// plus the previous Length: IOBJNM 0+30=30, CHAVL 30+60=90, CHAVLTXT 90+60=150, and so on.
		/// Offset2 does the same with Length2.
		/// </summary>
		private string _IOBJNM;
		
		private string _CHAVL;
		
		private string _CHAVLTXT;
		
		private string _POSIT;
		
		private string _HIDDEN;
		
		private string _MEM_TYPE;
		
		private string _PARENT;
		
		private string _DRILLSTATE;
		
		private string _HASDEFAULTDOCU;
		
		private string _BASED_ON_TLOGO;
		
		private string _BASED_ON_OBJNM;
		
		private string _BASED_ON_COMPID;
		
		private string _BASED_ON_TEXT;
		
		/// <summary>
		/// <para>SAP Data Element: <b>IOBJNM</b>.</para>
		/// <para>Type: <b>CHAR(30, 60)</b>, Offset: <c>0</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string IOBJNM {
			// Plain pass-through accessors: no trimming, padding or length check is done here. A
			// value longer than the declared CHAR length is not cut on assignment.
			get {
				return _IOBJNM;
			}
			set {
				_IOBJNM = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>CHAVL</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>30</c>.</para>
		/// <para>Characteristic Value of BEx Filter Member</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHAVL", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
		public string CHAVL {
			// CHAVL starts right after IOBJNM's 30 characters (Offset 30, or 60 in the doubled
			// layout). Resizing IOBJNM means shifting every later Offset and Offset2.
			get {
				return _CHAVL;
			}
			set {
				_CHAVL = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>CHAVLTXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>90</c>.</para>
		/// <para>Description of BEX FilterElement</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHAVLTXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="CHAVLTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=90, Offset2=180)]
		public string CHAVLTXT {
			get {
				return _CHAVLTXT;
			}
			set {
				_CHAVLTXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>POSIT</b>.</para>
		/// <para>Type: <b>NUMC(4, 8)</b>, Offset: <c>150</c>.</para>
		/// <para>Position of the member in a characteristic entry node</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("POSIT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=150, Offset2=300)]
		public string POSIT {
			// POSIT is NUMC but held as a string, so leading zeros such as "0007" survive. Parsing
			// it to a number and back would drop them.
			get {
				return _POSIT;
			}
			set {
				_POSIT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>HIDDEN</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>154</c>.</para>
		/// <para>Indicator: Node is Excluded from the Filter or Query</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIDDEN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HIDDEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=154, Offset2=308)]
		public string HIDDEN {
			// HIDDEN, MEM_TYPE, DRILLSTATE and HASDEFAULTDOCU are one-character flags kept as
			// strings. An unset field stays null, not a blank character.
			get {
				return _HIDDEN;
			}
			set {
				_HIDDEN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>MEM_TYPE</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>155</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("MEM_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="MEM_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=155, Offset2=310)]
		public string MEM_TYPE {
			get {
				return _MEM_TYPE;
			}
			set {
				_MEM_TYPE = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>PARENT</b>.</para>
		/// <para>Type: <b>CHAR(25, 50)</b>, Offset: <c>156</c>.</para>
		/// <para>Node Number of Superord. Node in Flat Hierarch.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("PARENT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="PARENT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=156, Offset2=312)]
		public string PARENT {
			// PARENT begins at 156 = 155 + 1, after the one-character MEM_TYPE. Its 25 characters
			// end at 181, where DRILLSTATE begins.
			get {
				return _PARENT;
			}
			set {
				_PARENT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>DRILLSTATE</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>181</c>.</para>
		/// <para>BEx Filter Selection Display States of a Hierarchy Node</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DRILLSTATE", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="DRILLSTATE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=181, Offset2=362)]
		public string DRILLSTATE {
			get {
				return _DRILLSTATE;
			}
			set {
				_DRILLSTATE = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>HASDEFAULTDOCU</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>182</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HASDEFAULTDOCU", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HASDEFAULTDOCU", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=182, Offset2=364)]
		public string HASDEFAULTDOCU {
			get {
				return _HASDEFAULTDOCU;
			}
			set {
				_HASDEFAULTDOCU = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>TLOGO</b>.</para>
		/// <para>Type: <b>CHAR(4, 8)</b>, Offset: <c>183</c>.</para>
		/// <para>BEXPROCESSCONTEXT-BASEDONCOMPONENT-Assigned Object Type</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("BASED_ON_TLOGO", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="BASED_ON_TLOGO", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=183, Offset2=366)]
		public string BASED_ON_TLOGO {
			// The four BASED_ON_* fields sit back to back: 183+4=187, 187+40=227, 227+30=257.
			get {
				return _BASED_ON_TLOGO;
			}
			set {
				_BASED_ON_TLOGO = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSOBJNM</b>.</para>
		/// <para>Type: <b>CHAR(40, 80)</b>, Offset: <c>187</c>.</para>
		/// <para>BEXPROCESSCONTEXT-BASEDONCOMPONENT-Assigned Object Name</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("BASED_ON_OBJNM", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="BASED_ON_OBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=187, Offset2=374)]
		public string BASED_ON_OBJNM {
			get {
				return _BASED_ON_OBJNM;
			}
			set {
				_BASED_ON_OBJNM = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSMDATAPROVIDER</b>.</para>
		/// <para>Type: <b>CHAR(30, 60)</b>, Offset: <c>227</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("BASED_ON_COMPID", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="BASED_ON_COMPID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=227, Offset2=454)]
		public string BASED_ON_COMPID {
			get {
				return _BASED_ON_COMPID;
			}
			set {
				_BASED_ON_COMPID = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>SYMSGV</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>257</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("BASED_ON_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="BASED_ON_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=257, Offset2=514)]
		public string BASED_ON_TEXT {
			// This is the last field. 257 + 60 = 317 gives the structure Length, and 514 + 120 =
			// 634 gives Length2. Adding a field means updating the RfcStructure lengths too.
			get {
				return _BASED_ON_TEXT;
			}
			set {
				_BASED_ON_TEXT = value;
			}
		}
	}
	
	
	
	/// <summary>
	/// <para>SAP Abap Table <b>RRX_MEM_TAB</b> as a Datatable for the SAP RFC Function <b>RRX_NODE_DATA_GET</b>.</para>
	/// <para>Data stored in this structured column shows the members of a node that is to be used as a filter value.
	/// For each member specified, the node key is specified and it is indicated whether it is excluded from the filter quantity, as well as some additional information.</para>
	/// </summary>
	[Serializable]
	public class RRX_MEMTable : SAPTable {
		
		/// <returns>RRX_MEM</returns>
		public override Type GetElementType() {
			// The row type returned here must agree with CreateNewRow and the indexer cast, or
			// rows read back will not cast to RRX_MEM.
			return typeof(RRX_MEM);
		}
		
		/// <returns>RRX_MEM</returns>
		public override object CreateNewRow() {
			return new RRX_MEM();
		}
		
		/// <returns>
		/// RRX_MEM
		/// </returns>
		public RRX_MEM this[int index] {
			get {
				// A direct cast: an element of another type in List throws InvalidCastException
				// here rather than returning null.
				return ((RRX_MEM)List[index]);
			}
			set {
				List[index] = value;
			}
		}
		
		public int Add(RRX_MEM value) {
			// Returns the index the row was stored at. Duplicates are not rejected, so the same
			// row object can appear more than once.
			return List.Add(value);
		}
		
		public void Insert(int index, RRX_MEM value) {
			List.Insert(index, value);
		}
		
		public int IndexOf(RRX_MEM value) {
			// Lookup uses the element's Equals. No override is shown, so two rows with equal field
			// values are only found if they are the same object.
			return List.IndexOf(value);
		}
		
		public bool Contains(RRX_MEM value) {
			return List.Contains(value);
		}
		
		public void Remove(RRX_MEM value) {
			List.Remove(value);
		}
		
		public void CopyTo(RRX_MEM[] array, int index) {
			List.CopyTo(array, index);
		}
	}
}
