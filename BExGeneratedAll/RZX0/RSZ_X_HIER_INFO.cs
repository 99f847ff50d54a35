using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_HIER_INFO
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_HIER_INFO",Length=138,Length2=276)]
	[Serializable()]
	public class RSZ_X_HIER_INFO : SAPStructure
	{
		/// <summary>
		/// The layout runs IOBJNM 30, HIENM 30, VERSION 3, DATETO 8, HIETXTLG 60, STRT_LVL 2 and
		/// then five one-character flags. That is 30+30+3+8+60+2+5 = 138, the structure Length.
		/// </summary>
		private string _IOBJNM;
		private string _HIENM;
		private string _VERSION;
		private string _DATETO;
		private string _HIETXTLG;
		private string _STRT_LVL;
		private string _HRY_NODE_POSIT;
		private string _ALEAFNODSP;
		private string _ALEAFNODCH;
		private string _SPOC;
		private string _NORESTNODES;

		/// <summary>
		/// Merkmal 
		/// </summary>		
		[RfcFieldAttribute(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=30, Length2=60,Offset=0, Offset2=0)]
		[XmlElement(ElementName="IOBJNM")]
		public string IOBJNM 
		{
			get { return _IOBJNM; }
			set { _IOBJNM = value; }
		}
		
		/// <summary>
		/// Hierarchienname 
		/// </summary>		
		[RfcFieldAttribute(AbapName="HIENM", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=30, Length2=60,Offset=30, Offset2=60)]
		[XmlElement(ElementName="HIENM")]
		public string HIENM 
		{
			get { return _HIENM; }
			set { _HIENM = value; }
		}
		
		/// <summary>
		/// Hierarchie-Version 
		/// </summary>		
		[RfcFieldAttribute(AbapName="VERSION", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=3, Length2=6,Offset=60, Offset2=120)]
		[XmlElement(ElementName="VERSION")]
		public string VERSION 
		{
			get { return _VERSION; }
			set { _VERSION = value; }
		}
		
		/// <summary>
		/// Character String Date of Format CCYYMMDD 
		/// </summary>		
		[RfcFieldAttribute(AbapName="DATETO", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=8, Length2=16,Offset=63, Offset2=126)]
		[XmlElement(ElementName="DATETO")]
		public string DATETO 
		{
			get { return _DATETO; }
			set { _DATETO = value; }
		}
		
		/// <summary>
		/// Hierarchieknotentext 
		/// </summary>		
		[RfcFieldAttribute(AbapName="HIETXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=71, Offset2=142)]
		[XmlElement(ElementName="HIETXTLG")]
		public string HIETXTLG 
		{
			get { return _HIETXTLG; }
			set { _HIETXTLG = value; }
		}
		
		/// <summary>
		/// Hierarchiestufe, auf der Hierarchie TemporÃ¤r beginnt 
		/// </summary>		
		[RfcFieldAttribute(AbapName="STRT_LVL", RfcType=RFCTYPE.RFCTYPE_NUM,Length=2, Length2=4,Offset=131, Offset2=262)]
		[XmlElement(ElementName="STRT_--5fLVL")]
		public string STRT_LVL 
		{
			get { return _STRT_LVL; }
			set { _STRT_LVL = value; }
		}
		
		/// <summary>
		/// Hierarchieknoten geordnet (A) oder nicht geordnet (' ') 
		/// </summary>		
		[RfcFieldAttribute(AbapName="HRY_NODE_POSIT", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=133, Offset2=266)]
		[XmlElement(ElementName="HRY_--5fNODE_--5fPOSIT")]
		public string HRY_NODE_POSIT 
		{
			get { return _HRY_NODE_POSIT; }
			set { _HRY_NODE_POSIT = value; }
		}
		
		/// <summary>
		/// Marker 'Alle Blattknoten aus der Tabelle anzeigen' (G) oder nicht (' ') 
		/// </summary>		
		[RfcFieldAttribute(AbapName="ALEAFNODSP", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=134, Offset2=268)]
		[XmlElement(ElementName="ALEAFNODSP")]
		public string ALEAFNODSP 
		{
			get { return _ALEAFNODSP; }
			set { _ALEAFNODSP = value; }
		}
		
		/// <summary>
		/// Marker 'Zulässig, dass Blätter auf allen Ebenen vorkommen' (G) oder nicht (' ') 
		/// </summary>		
		[RfcFieldAttribute(AbapName="ALEAFNODCH", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=135, Offset2=270)]
		[XmlElement(ElementName="ALEAFNODCH")]
		public string ALEAFNODCH 
		{
			get { return _ALEAFNODCH; }
			set { _ALEAFNODCH = value; }
		}
		
		/// <summary>
		/// Marker 'Eine Hierarchie mit eindeutigen charakteristischen Werten' (G) oder nicht (' ') 
		/// </summary>		
		[RfcFieldAttribute(AbapName="SPOC", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=136, Offset2=272)]
		[XmlElement(ElementName="SPOC")]
		public string SPOC 
		{
			get { return _SPOC; }
			set { _SPOC = value; }
		}
		
		/// <summary>
		/// Marker 'Alle Rest-Knoten' (G) oder nicht (' ') 
		/// </summary>		
		[RfcFieldAttribute(AbapName="NORESTNODES", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=137, Offset2=274)]
		[XmlElement(ElementName="NORESTNODES")]
		public string NORESTNODES 
		{
			get { return _NORESTNODES; }
			set { _NORESTNODES = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_HIER_INFO vom Typ RSZ_X_HIER_INFO für SAP System BWP/130 
	/// - InfoObjekt-Hierarchieinformationen
	/// </summary>
    [Serializable()]
	public class RSZ_X_HIER_INFOTable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_HIER_INFO);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_HIER_INFO();
		}

		public RSZ_X_HIER_INFO this[int index] 
		{
		    // The cast throws if a foreign item was put into List.
		    get { return (RSZ_X_HIER_INFO)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_HIER_INFO value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_HIER_INFO value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_HIER_INFO value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_HIER_INFO value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_HIER_INFO value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_HIER_INFO[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_HIER_INFO[] array, int index) 
		{
     		// The destination must hold every row from index onward.
     		List.CopyTo(array, index);
		}
		}
}
