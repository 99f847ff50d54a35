using System;
using System.Xml;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS
{
	/// <summary>
	/// <para>SAP Abap Structure <b>RRX_VAR</b> as an element for the SAP RFC Function <b>RRX_VARIABLE_DATA_GET</b>.</para>
	/// <para>Structure: Variables in SELTABLE Format</para>
	/// </summary>
	[RfcStructure(AbapName="RRX_VAR", Length=588, Length2=1156)]
	[Serializable]
	public class RRX_VAR : SAPStructure {
		/// <summary>
		/// Character fields run contiguously, but each INT4 length field sits on a 4-byte boundary.
		/// LOWTXT ends at 295+60=355, yet LOWTXT_LEN starts at 356, leaving one padding byte.
		/// Editing any field means recomputing the padding as well as the offsets.
		/// </summary>
		private string _VNAM;
		
		private string _VARTYP;
		
		private string _VPARSEL;
		
		private string _SIGN;
		
		private string _OPT;
		
		private string _LOW;
		
		private string _LOW_EXT;
		
		private string _HIGH;
		
		private string _HIGH_EXT;
		
		private string _LOWTXT;
		
		/// <summary>
		/// The int fields default to 0 when never set, unlike the string fields, which default to
		/// null. A 0 length is therefore not distinguishable from "not filled".
		/// </summary>
		private int _LOWTXT_LEN;
		
		private string _HIGHTXT;
		
		private int _HIGHTXT_LEN;
		
		private string _HRYTXT;
		
		private int _HRYTXT_LEN;
		
		private string _VTXT;
		
		private int _VTXT_LEN;
		
		private string _HELP_AVAIL;
		
		private string _MSG_NR;
		
		private string _IOBJNM;
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSINPUTID</b>.</para>
		/// <para>Type: <b>CHAR(30, 60)</b>, Offset: <c>0</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VNAM", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VNAM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string VNAM {
			get {
				return _VNAM;
			}
			set {
				_VNAM = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSTVARTYP</b>.</para>
		/// <para>Type: <b>NUMC(1, 2)</b>, Offset: <c>30</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VARTYP", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VARTYP", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=30, Offset2=60)]
		public string VARTYP {
			// VARTYP is a one-digit NUMC kept as a string, not an int, so it keeps its character
			// form.
			get {
				return _VARTYP;
			}
			set {
				_VARTYP = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSINPUT_PARALLEL_SEL</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>31</c>.</para>
		/// <para>Indicator: Input Fields for Parallel Variables</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VPARSEL", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VPARSEL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
		public string VPARSEL {
			get {
				return _VPARSEL;
			}
			set {
				_VPARSEL = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>SIGN</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>32</c>.</para>
		/// <para>R/3 Data Type of Length 1</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SIGN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="SIGN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
		public string SIGN {
			// SIGN (1 character at 32) and OPT (2 characters at 33) together with LOW and HIGH
			// form the selection-row shape. OPT ends at 35, where LOW begins.
			get {
				return _SIGN;
			}
			set {
				_SIGN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>OPTION</b>.</para>
		/// <para>Type: <b>CHAR(2, 4)</b>, Offset: <c>33</c>.</para>
		/// <para>ABAP: Relational Operator for Selection Conditions</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("OPT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="OPT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=33, Offset2=66)]
		public string OPT {
			get {
				return _OPT;
			}
			set {
				_OPT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>SELOPT_LOW</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>35</c>.</para>
		/// <para>SELOPT: Lower Value of Selection Condition (Single Value)</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOW", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="LOW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=35, Offset2=70)]
		public string LOW {
			get {
				return _LOW;
			}
			set {
				_LOW = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSSELOPT_LOW_EXT</b>.</para>
		/// <para>Type: <b>CHAR(70, 140)</b>, Offset: <c>95</c>.</para>
		/// <para>RS*: Low Value of a Selection Condition</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOW_EXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="LOW_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=95, Offset2=190)]
		public string LOW_EXT {
			// LOW_EXT is 70 characters against LOW's 60. Both are carried separately, and nothing
			// here copies one into the other.
			get {
				return _LOW_EXT;
			}
			set {
				_LOW_EXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>SELOPT_HIGH</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>165</c>.</para>
		/// <para>SELOPT: Upper Value of Selection Condition</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGH", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HIGH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=165, Offset2=330)]
		public string HIGH {
			get {
				return _HIGH;
			}
			set {
				_HIGH = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSSELOPT_HIGH_EXT</b>.</para>
		/// <para>Type: <b>CHAR(70, 140)</b>, Offset: <c>225</c>.</para>
		/// <para>RS*: High Value of a Selection Condition</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGH_EXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HIGH_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=225, Offset2=450)]
		public string HIGH_EXT {
			get {
				return _HIGH_EXT;
			}
			set {
				_HIGH_EXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWVALUETEXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>295</c>.</para>
		/// <para>RS*: Lower Value as Clear Text (See: RSSELOPT_LOW)</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOWTXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="LOWTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=295, Offset2=590)]
		public string LOWTXT {
			get {
				return _LOWTXT;
			}
			set {
				_LOWTXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWVALTEXTLEN</b>.</para>
		/// <para>Type: <b>INT4(10, 10)</b>, Offset: <c>356</c>.</para>
		/// <para>RS*: Length of Lower Value as Clear Text - See RSLOWVALUETEXT</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("LOWTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="LOWTXT_LEN", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=356, Offset2=712)]
		public int LOWTXT_LEN {
			// INT4 fields keep Length=4 in both layouts, so only the character fields double. In
			// the doubled layout LOWTXT ends at 590+120=710 and is padded to 712.
			get {
				return _LOWTXT_LEN;
			}
			set {
				_LOWTXT_LEN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSHIGHVALUETEXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>360</c>.</para>
		/// <para>RS*: Upper Value as Clear Text (See: SELOPT_HIGH)</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGHTXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HIGHTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=360, Offset2=716)]
		public string HIGHTXT {
			// HIGHTXT starts at 360 = 356 + 4, directly after LOWTXT_LEN. In the doubled layout it
			// starts at 716 = 712 + 4.
			get {
				return _HIGHTXT;
			}
			set {
				_HIGHTXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSHIGHVALTEXTLEN</b>.</para>
		/// <para>Type: <b>INT4(10, 10)</b>, Offset: <c>420</c>.</para>
		/// <para>RS*: Length of Upper Value as Clear Text - See RSHIGHVALUETEXT</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIGHTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HIGHTXT_LEN", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=420, Offset2=836)]
		public int HIGHTXT_LEN {
			// HIGHTXT_LEN falls at 420 = 360 + 60, already 4-aligned, so no padding is needed.
			// Likewise 836 = 716 + 120.
			get {
				return _HIGHTXT_LEN;
			}
			set {
				_HIGHTXT_LEN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWHRYTEXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>424</c>.</para>
		/// <para>RS*: Lower Hierarchy Node Value as Text (See: RSSELOPT_LOW)</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HRYTXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HRYTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=424, Offset2=840)]
		public string HRYTXT {
			get {
				return _HRYTXT;
			}
			set {
				_HRYTXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWHRYTEXTLEN</b>.</para>
		/// <para>Type: <b>INT4(10, 10)</b>, Offset: <c>484</c>.</para>
		/// <para>RS*: Length of Lower Hierarchy Node Value as Text - See RSLOWHRYTEXT</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HRYTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HRYTXT_LEN", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=484, Offset2=960)]
		public int HRYTXT_LEN {
			// HRYTXT_LEN at 484 = 424 + 60 and VTXT_LEN at 548 = 488 + 60 are also naturally
			// aligned. In the doubled layout they sit at 960 and 1084.
			get {
				return _HRYTXT_LEN;
			}
			set {
				_HRYTXT_LEN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWVALUETEXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>488</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VTXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VTXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=488, Offset2=964)]
		public string VTXT {
			// VTXT reuses the same data element as LOWTXT, so it has the same 60-character size.
			get {
				return _VTXT;
			}
			set {
				_VTXT = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSLOWVALTEXTLEN</b>.</para>
		/// <para>Type: <b>INT4(10, 10)</b>, Offset: <c>548</c>.</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VTXT_LEN", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=548, Offset2=1084)]
		public int VTXT_LEN {
			get {
				return _VTXT_LEN;
			}
			set {
				_VTXT_LEN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSINPUTHELP</b>.</para>
		/// <para>Type: <b>CHAR(1, 2)</b>, Offset: <c>552</c>.</para>
		/// <para>BEx Value Help Definition Availability</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HELP_AVAIL", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="HELP_AVAIL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=552, Offset2=1088)]
		public string HELP_AVAIL {
			// HELP_AVAIL at 552 = 548 + 4 and MSG_NR at 553 (3 characters) end at 556. In the
			// doubled layout: 1088, 1090 and 1096.
			get {
				return _HELP_AVAIL;
			}
			set {
				_HELP_AVAIL = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RRMS_SYMSGNO</b>.</para>
		/// <para>Type: <b>CHAR(3, 6)</b>, Offset: <c>553</c>.</para>
		/// <para>Value Retrieval Message Number: Central</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("MSG_NR", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="MSG_NR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=553, Offset2=1090)]
		public string MSG_NR {
			// MSG_NR is CHAR, not NUMC, so it is compared as text, with any padding as sent.
			get {
				return _MSG_NR;
			}
			set {
				_MSG_NR = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RSSELNAME</b>.</para>
		/// <para>Type: <b>CHAR(30, 60)</b>, Offset: <c>556</c>.</para>
		/// <para>RSINF: Name as Object</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=556, Offset2=1096)]
		public string IOBJNM {
			// This is the last field: 556 + 30 = 586, which is rounded up to the 4-byte alignment
			// to give Length 588. The doubled layout ends exactly at 1096 + 60 = 1156 = Length2.
			get {
				return _IOBJNM;
			}
			set {
				_IOBJNM = value;
			}
		}
	}
	
	
	
	/// <summary>
	/// <para>SAP Abap Table <b>RRX_VAR_TAB</b> as a Datatable for the SAP RFC Function <b>RRX_VARIABLE_DATA_GET</b>.</para>
	/// <para>Structure: Variables in SELTABLE Format</para>
	/// </summary>
	[Serializable]
	public class RRX_VARTable : SAPTable {
		
		/// <returns>RRX_VAR</returns>
		public override Type GetElementType() {
			// Must stay in step with CreateNewRow and the indexer cast to RRX_VAR.
			return typeof(RRX_VAR);
		}
		
		/// <returns>RRX_VAR</returns>
		public override object CreateNewRow() {
			return new RRX_VAR();
		}
		
		/// <returns>
		/// RRX_VAR
		/// </returns>
		public RRX_VAR this[int index] {
			get {
				// A direct cast, so an element of another type throws InvalidCastException.
				return ((RRX_VAR)List[index]);
			}
			set {
				List[index] = value;
			}
		}
		
		public int Add(RRX_VAR value) {
			return List.Add(value);
		}
		
		public void Insert(int index, RRX_VAR value) {
			List.Insert(index, value);
		}
		
		public int IndexOf(RRX_VAR value) {
			// Matching uses Equals on the row object, and duplicates are allowed by Add.
			return List.IndexOf(value);
		}
		
		public bool Contains(RRX_VAR value) {
			return List.Contains(value);
		}
		
		public void Remove(RRX_VAR value) {
			List.Remove(value);
		}
		
		public void CopyTo(RRX_VAR[] array, int index) {
			List.CopyTo(array, index);
		}
	}
}
