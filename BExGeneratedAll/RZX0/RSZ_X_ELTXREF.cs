using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_ELTXREF
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_ELTXREF",Length=74,Length2=148)]
	[Serializable()]
	public class RSZ_X_ELTXREF : SAPStructure
	{
		/// <summary>
		/// Offsets: SELTUID 0, TELTUID 25, LAYTP 50, POSN 53, FLAT_POSN 63 and OPTIONAL 73. The
		/// last is one character, so the total is 74, which matches the structure Length.
		/// </summary>
		private string _SELTUID;
		private string _TELTUID;
		private string _LAYTP;
		private string _POSN;
		private string _FLAT_POSN;
		private string _OPTIONAL;

		/// <summary>
		/// Elt. Uid Source 
		/// </summary>		
		[RfcFieldAttribute(AbapName="SELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=25, Length2=50,Offset=0, Offset2=0)]
		[XmlElement(ElementName="SELTUID")]
		public string SELTUID 
		{
			get { return _SELTUID; }
			set { _SELTUID = value; }
		}
		
		/// <summary>
		/// Elt. Uid Target 
		/// </summary>		
		[RfcFieldAttribute(AbapName="TELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=25, Length2=50,Offset=25, Offset2=50)]
		[XmlElement(ElementName="TELTUID")]
		public string TELTUID 
		{
			get { return _TELTUID; }
			set { _TELTUID = value; }
		}
		
		/// <summary>
		/// Layout Type : AT(AreaTop),AB(AreaBottom),CT(CellTop),CB(CellBottom) 
		/// </summary>		
		[RfcFieldAttribute(AbapName="LAYTP", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=3, Length2=6,Offset=50, Offset2=100)]
		[XmlElement(ElementName="LAYTP")]
		public string LAYTP 
		{
			get { return _LAYTP; }
			set { _LAYTP = value; }
		}
		
		/// <summary>
		/// Anzahl an Worten im Flat View 
		/// </summary>		
		[RfcFieldAttribute(AbapName="POSN", RfcType=RFCTYPE.RFCTYPE_NUM,Length=10, Length2=20,Offset=53, Offset2=106)]
		[XmlElement(ElementName="POSN")]
		public string POSN 
		{
			get { return _POSN; }
			set { _POSN = value; }
		}
		
		/// <summary>
		/// Wordposition im Flatview bei Anzeige ohne Millimeterpapier 
		/// </summary>		
		[RfcFieldAttribute(AbapName="FLAT_POSN", RfcType=RFCTYPE.RFCTYPE_NUM,Length=10, Length2=20,Offset=63, Offset2=126)]
		[XmlElement(ElementName="FLAT_--5fPOSN")]
		public string FLAT_POSN 
		{
			get { return _FLAT_POSN; }
			set { _FLAT_POSN = value; }
		}
		
		/// <summary>
		/// optional 
		/// </summary>		
		[RfcFieldAttribute(AbapName="OPTIONAL", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=73, Offset2=146)]
		[XmlElement(ElementName="OPTIONAL")]
		public string OPTIONAL 
		{
			get { return _OPTIONAL; }
			set { _OPTIONAL = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_ELTXREF vom Typ RSZ_X_ELTXREF für SAP System BWP/130 
	/// - Positionstabelle f.d.Design  Element-Cross-Reference 
	/// </summary>
    [Serializable()]
	public class RSZ_X_ELTXREFTable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_ELTXREF);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_ELTXREF();
		}

		public RSZ_X_ELTXREF this[int index] 
		{
		    // Items that are not RSZ_X_ELTXREF make this cast throw.
		    get { return (RSZ_X_ELTXREF)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_ELTXREF value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_ELTXREF value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_ELTXREF value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_ELTXREF value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_ELTXREF value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_ELTXREF[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_ELTXREF[] array, int index) 
		{
     		// The array must be long enough from index for all rows.
     		List.CopyTo(array, index);
		}
		}
}
