using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_ELTTXT_UI
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_ELTTXT_UI",Length=89,Length2=178)]
	[Serializable()]
	public class RSZ_X_ELTTXT_UI : SAPStructure
	{
		/// <summary>
		/// Byte layout: ELTUID covers 0 to 24, LINE_NUMBER 25 to 28 and TXTLG 29 to 88. That adds
		/// up to the Length of 89, or 178 when doubled.
		/// </summary>
		private string _ELTUID;
		private string _LINE_NUMBER;
		private string _TXTLG;

		/// <summary>
		/// Element UID 
		/// </summary>		
		[RfcFieldAttribute(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=25, Length2=50,Offset=0, Offset2=0)]
		[XmlElement(ElementName="ELTUID")]
		public string ELTUID 
		{
			get { return _ELTUID; }
			set { _ELTUID = value; }
		}
		
		/// <summary>
		/// Zeilennummer 
		/// </summary>		
		[RfcFieldAttribute(AbapName="LINE_NUMBER", RfcType=RFCTYPE.RFCTYPE_NUM,Length=4, Length2=8,Offset=25, Offset2=50)]
		[XmlElement(ElementName="LINE_--5fNUMBER")]
		public string LINE_NUMBER 
		{
			get { return _LINE_NUMBER; }
			set { _LINE_NUMBER = value; }
		}
		
		/// <summary>
		/// Text as Content in XML layout 
		/// </summary>		
		[RfcFieldAttribute(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=29, Offset2=58)]
		[XmlElement(ElementName="TXTLG")]
		public string TXTLG 
		{
			get { return _TXTLG; }
			set { _TXTLG = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_ELTTXT_UI vom Typ RSZ_X_ELTTXT_UI für SAP System BWP/130 
	/// - Oberflächen-Texte
	/// </summary>
    [Serializable()]
	public class RSZ_X_ELTTXT_UITable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_ELTTXT_UI);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_ELTTXT_UI();
		}

		public RSZ_X_ELTTXT_UI this[int index] 
		{
		    // The cast fails for any item that is not an RSZ_X_ELTTXT_UI.
		    get { return (RSZ_X_ELTTXT_UI)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_ELTTXT_UI value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_ELTTXT_UI value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_ELTTXT_UI value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_ELTTXT_UI value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_ELTTXT_UI value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_ELTTXT_UI[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_ELTTXT_UI[] array, int index) 
		{
     		// Copying throws if the array is too short from index on.
     		List.CopyTo(array, index);
		}
		}
}
