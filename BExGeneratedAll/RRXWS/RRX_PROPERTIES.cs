using System;
using System.Xml;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS
{
	/// <summary>
	/// <para>SAP Abap Structure <b>RRX_PROPERTIES</b> as an element for the SAP RFC Function <b>RRX_NODE_ADMIN_DATA_GET</b>.</para>
	/// <para>Properties of a Node</para>
	/// </summary>
	[RfcStructure(AbapName="RRX_PROPERTIES", Length=70, Length2=140)]
	[Serializable]
	public class RRX_PROPERTIES : SAPStructure {
		/// <summary>
		/// Layout: ID takes 10 digits at offset 0, and VALUE takes 60 characters at offset 10. 10 +
		/// 60 = 70 matches Length, and 20 + 120 = 140 matches Length2.
		/// </summary>
		private string _ID;
		
		private string _VALUE;
		
		/// <summary>
		/// <para>SAP Data Element: <b>RRX_PROPERTY</b>.</para>
		/// <para>Type: <b>NUMC(10, 20)</b>, Offset: <c>0</c>.</para>
		/// <para>BexCl: Node ID (Property of a Node)</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ID", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="ID", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=0, Offset2=0)]
		public string ID {
			// ID is NUMC(10) kept as a string, so leading zeros are preserved as sent.
			get {
				return _ID;
			}
			set {
				_ID = value;
			}
		}
		
		/// <summary>
		/// <para>SAP Data Element: <b>RRX_NODE_VALUE</b>.</para>
		/// <para>Type: <b>CHAR(60, 120)</b>, Offset: <c>10</c>.</para>
		/// <para>BexCl: Value of a Node Property</para>
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("VALUE", Form=System.Xml.Schema.XmlSchemaForm.Qualified)]
		[RfcField(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=10, Offset2=20)]
		public string VALUE {
			get {
				return _VALUE;
			}
			set {
				_VALUE = value;
			}
		}
	}
	
	
	
	/// <summary>
	/// <para>SAP Abap Table <b>RRX_PROPERTIES_TAB</b> as a Datatable for the SAP RFC Function <b>RRX_NODE_ADMIN_DATA_GET</b>.</para>
	/// <para>Properties of a Node</para>
	/// </summary>
	[Serializable]
	public class RRX_PROPERTIESTable : SAPTable {
		
		/// <returns>RRX_PROPERTIES</returns>
		public override Type GetElementType() {
			// Must stay in step with CreateNewRow and the indexer cast to RRX_PROPERTIES.
			return typeof(RRX_PROPERTIES);
		}
		
		/// <returns>RRX_PROPERTIES</returns>
		public override object CreateNewRow() {
			return new RRX_PROPERTIES();
		}
		
		/// <returns>
		/// RRX_PROPERTIES
		/// </returns>
		public RRX_PROPERTIES this[int index] {
			get {
				// A direct cast, so a foreign element in List throws instead of yielding null.
				return ((RRX_PROPERTIES)List[index]);
			}
			set {
				List[index] = value;
			}
		}
		
		public int Add(RRX_PROPERTIES value) {
			return List.Add(value);
		}
		
		public void Insert(int index, RRX_PROPERTIES value) {
			List.Insert(index, value);
		}
		
		public int IndexOf(RRX_PROPERTIES value) {
			// Matching uses Equals on the row object. No value equality is shown, so equal-looking
			// rows are treated as distinct.
			return List.IndexOf(value);
		}
		
		public bool Contains(RRX_PROPERTIES value) {
			return List.Contains(value);
		}
		
		public void Remove(RRX_PROPERTIES value) {
			List.Remove(value);
		}
		
		public void CopyTo(RRX_PROPERTIES[] array, int index) {
			List.CopyTo(array, index);
		}
	}
}
