using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_IOBJ_HIE
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_IOBJ_HIE",Length=140,Length2=280)]
	[Serializable()]
	public class RSZ_X_IOBJ_HIE : SAPStructure
	{
		/// <summary>
		/// Layout: NODEID 0 to 7, PARENTID 8 to 15, NODETYPE 16 to 19, NODENAME 20 to 79 and TXTLG
		/// 80 to 139. That is 140 bytes, matching Length.
		/// </summary>
		private string _NODEID;
		private string _PARENTID;
		private string _NODETYPE;
		private string _NODENAME;
		private string _TXTLG;

		/// <summary>
		/// Knoten-ID 
		/// </summary>		
		[RfcFieldAttribute(AbapName="NODEID", RfcType=RFCTYPE.RFCTYPE_NUM,Length=8, Length2=16,Offset=0, Offset2=0)]
		[XmlElement(ElementName="NODEID")]
		public string NODEID 
		{
			get { return _NODEID; }
			set { _NODEID = value; }
		}
		
		/// <summary>
		/// Vater-ID 
		/// </summary>		
		[RfcFieldAttribute(AbapName="PARENTID", RfcType=RFCTYPE.RFCTYPE_NUM,Length=8, Length2=16,Offset=8, Offset2=16)]
		[XmlElement(ElementName="PARENTID")]
		public string PARENTID 
		{
			get { return _PARENTID; }
			set { _PARENTID = value; }
		}
		
		/// <summary>
		/// Knotentyp: L=leaf(empty), N=non-leaf,empty, S=non-leaf,non-empty 
		/// </summary>		
		[RfcFieldAttribute(AbapName="NODETYPE", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=4, Length2=8,Offset=16, Offset2=32)]
		[XmlElement(ElementName="NODETYPE")]
		public string NODETYPE 
		{
			get { return _NODETYPE; }
			set { _NODETYPE = value; }
		}
		
		/// <summary>
		/// InfoObject 
		/// </summary>		
		[RfcFieldAttribute(AbapName="NODENAME", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=20, Offset2=40)]
		[XmlElement(ElementName="NODENAME")]
		public string NODENAME 
		{
			get { return _NODENAME; }
			set { _NODENAME = value; }
		}
		
		/// <summary>
		/// InfoObjekttext 
		/// </summary>		
		[RfcFieldAttribute(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=80, Offset2=160)]
		[XmlElement(ElementName="TXTLG")]
		public string TXTLG 
		{
			get { return _TXTLG; }
			set { _TXTLG = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_IOBJ_HIE vom Typ RSZ_X_IOBJ_HIE için SAP Sistemi BWT/TR6 
	/// - RFC: InfoObjekte in Hierarchieformat
	/// </summary>
    [Serializable()]
	public class RSZ_X_IOBJ_HIETable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_IOBJ_HIE);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_IOBJ_HIE();
		}

		public RSZ_X_IOBJ_HIE this[int index] 
		{
		    // The cast throws if List holds a foreign item.
		    get { return (RSZ_X_IOBJ_HIE)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_IOBJ_HIE value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_IOBJ_HIE value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_IOBJ_HIE value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_IOBJ_HIE value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_IOBJ_HIE value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_IOBJ_HIE[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_IOBJ_HIE[] array, int index) 
		{
     		// The array must be large enough from index on.
     		List.CopyTo(array, index);
		}
		}
}
