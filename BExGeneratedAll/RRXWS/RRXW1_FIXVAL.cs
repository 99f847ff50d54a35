using System;
using System.Xml;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS
{
	/// <summary>
	/// <para>SAP Abap Structure <b>RRXW1_FIXVAL</b> as an element for the SAP RFC Function <b>RRX_PROPVALS_SEL</b>.</para>
	/// <para>RRXW1_FIXVAL</para>
	/// </summary>
	[RfcStructure(AbapName="RRXW1_FIXVAL", Length=150, Length2=300)]
	[Serializable]
	public class RRXW1_FIXVAL : SAPStructure {
		/// <summary>
		/// Layout: DOMAIN 30 characters at 0, CHAVL 60 at 30, TEXT 60 at 90. 90 + 60 = 150 =
		/// Length, and 180 + 120 = 300 = Length2.
		/// </summary>
		private string _DOMAIN;
		
		private string _CHAVL;
		
		private string _TEXT;
		
		/// <summary>
		/// <para>SAP Data Element: <b>DOMNAME</b>.</para>
		/// <para>Type: <b>CHAR(30, 60)</b>, Offset: <c>0</c>.</para>
		/// <para>Domain Name</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("DOMAIN", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="DOMAIN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string DOMAIN {
			get {
				return _DOMAIN;
			}
			set {
				_DOMAIN = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>DVALUE</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>30</c>.</para>
		/// <para>Fixed value</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CHAVL", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
		public string CHAVL {
			// CHAVL here holds a fixed domain value and reuses the name used in RRX_MEM. The two
			// have the same 60-character size but sit at different positions in different
			// structures.
			get {
				return _CHAVL;
			}
			set {
				_CHAVL = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>DDTEXT</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>90</c>.</para>
		/// <para>Short description of repository objects</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=90, Offset2=180)]
		public string TEXT {
			// TEXT is the last field, so its end fixes the structure length. Growing it means
			// updating the RfcStructure lengths.
			get {
				return _TEXT;
			}
			set {
				_TEXT = value;
			}
		}
	}
	
	
	
	/// <summary>
	/// <para>SAP Abap Table <b>RRXW1_FIXVAL_T</b> as a Datatable for the SAP RFC Function <b>RRX_PROPVALS_SEL</b>.</para>
	/// <para>RRXW1_FIXVAL_T</para>
	/// </summary>
	[Serializable]
	public class RRXW1_FIXVALTable : SAPTable {
		
		/// <returns>RRXW1_FIXVAL</returns>
		public override Type GetElementType() {
			// Must stay in step with CreateNewRow and the indexer cast to RRXW1_FIXVAL.
			return typeof(RRXW1_FIXVAL);
		}
		
		/// <returns>RRXW1_FIXVAL</returns>
		public override object CreateNewRow() {
			return new RRXW1_FIXVAL();
		}
		
		/// <returns>
		/// RRXW1_FIXVAL
		/// </returns>
		public RRXW1_FIXVAL this[int index] {
			get {
				// A direct cast, so a foreign element in List throws instead of yielding null.
				return ((RRXW1_FIXVAL)List[index]);
			}
			set {
				List[index] = value;
			}
		}
		
		public int Add(RRXW1_FIXVAL value) {
			return List.Add(value);
		}
		
		public void Insert(int index, RRXW1_FIXVAL value) {
			List.Insert(index, value);
		}
		
		public int IndexOf(RRXW1_FIXVAL value) {
			// Matching uses Equals on the row object. No value equality is shown, and Add does not
			// filter duplicates.
			return List.IndexOf(value);
		}
		
		public bool Contains(RRXW1_FIXVAL value) {
			return List.Contains(value);
		}
		
		public void Remove(RRXW1_FIXVAL value) {
			List.Remove(value);
		}
		
		public void CopyTo(RRXW1_FIXVAL[] array, int index) {
			List.CopyTo(array, index);
		}
	}
	
}
