using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_ELTTASK
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_ELTTASK",Length=45,Length2=90)]
	[Serializable()]
	public class RSZ_X_ELTTASK : SAPStructure
	{
		/// <summary>
		/// Field order follows the byte offsets in the attributes: ELTUID takes 0 to 24 and TASK
		/// takes 25 to 44. That sums to the structure Length of 45.
		/// </summary>
		private string _ELTUID;
		private string _TASK;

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
		/// Tasklist der Berichtskomponente 
		/// </summary>		
		[RfcFieldAttribute(AbapName="TASK", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=20, Length2=40,Offset=25, Offset2=50)]
		[XmlElement(ElementName="TASK")]
		public string TASK 
		{
			get { return _TASK; }
			set { _TASK = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_ELTTASK vom Typ RSZ_X_ELTTASK für SAP System BWP/130 
	/// - Arbeitsliste des Berichts
	/// </summary>
    [Serializable()]
	public class RSZ_X_ELTTASKTable : SAPTable
	{
		
		/// <summary>
		/// Must name the same row type that CreateNewRow returns and the indexer casts to.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_ELTTASK);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_ELTTASK();
		}

		public RSZ_X_ELTTASK this[int index] 
		{
		    // An item of any other type in List throws InvalidCastException on this cast.
		    get { return (RSZ_X_ELTTASK)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_ELTTASK value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_ELTTASK value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_ELTTASK value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_ELTTASK value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_ELTTASK value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_ELTTASK[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_ELTTASK[] array, int index) 
		{
     		// The destination needs space for all rows after index.
     		List.CopyTo(array, index);
		}
		}
}
