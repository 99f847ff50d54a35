using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_IOBJ_CMP
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_IOBJ_CMP",Length=66,Length2=132)]
	[Serializable()]
	public class RSZ_X_IOBJ_CMP : SAPStructure
	{
		/// <summary>
		/// Layout: IOBJNM 0 to 29, OBJVERS 30, POSIT 31 to 34, IOBJCMP 35 to 64 and CMPTP 65. That
		/// is 66 bytes in all, matching Length.
		/// </summary>
		private string _IOBJNM;
		private string _OBJVERS;
		private string _POSIT;
		private string _IOBJCMP;
		private string _CMPTP;

		[RfcFieldAttribute(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=30, Length2=60,Offset=0, Offset2=0)]
		[XmlElement(ElementName="IOBJNM")]
		public string IOBJNM 
		{
			get { return _IOBJNM; }
			set { _IOBJNM = value; }
		}
		
		/// <summary>
		/// OBJVERS is a single character that directly follows the 30-character IOBJNM.
		/// </summary>
		[RfcFieldAttribute(AbapName="OBJVERS", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=30, Offset2=60)]
		[XmlElement(ElementName="OBJVERS")]
		public string OBJVERS 
		{
			get { return _OBJVERS; }
			set { _OBJVERS = value; }
		}
		
		/// <summary>
		/// Numc4 
		/// </summary>		
		[RfcFieldAttribute(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM,Length=4, Length2=8,Offset=31, Offset2=62)]
		[XmlElement(ElementName="POSIT")]
		public string POSIT 
		{
			get { return _POSIT; }
			set { _POSIT = value; }
		}
		
		/// <summary>
		/// IOBJCMP starts at 31 + 4 = 35 and is as wide as IOBJNM.
		/// </summary>
		[RfcFieldAttribute(AbapName="IOBJCMP", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=30, Length2=60,Offset=35, Offset2=70)]
		[XmlElement(ElementName="IOBJCMP")]
		public string IOBJCMP 
		{
			get { return _IOBJCMP; }
			set { _IOBJCMP = value; }
		}
		
		/// <summary>
		/// Compound Attribute Type 
		/// </summary>		
		[RfcFieldAttribute(AbapName="CMPTP", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=65, Offset2=130)]
		[XmlElement(ElementName="CMPTP")]
		public string CMPTP 
		{
			get { return _CMPTP; }
			set { _CMPTP = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_IOBJ_CMP vom Typ RSZ_X_IOBJ_CMP für SAP System BWP/130 
	/// - InfoObject Components
	/// </summary>
    [Serializable()]
	public class RSZ_X_IOBJ_CMPTable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_IOBJ_CMP);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_IOBJ_CMP();
		}

		public RSZ_X_IOBJ_CMP this[int index] 
		{
		    // The cast throws for items that are not RSZ_X_IOBJ_CMP.
		    get { return (RSZ_X_IOBJ_CMP)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_IOBJ_CMP value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_IOBJ_CMP value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_IOBJ_CMP value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_IOBJ_CMP value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_IOBJ_CMP value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_IOBJ_CMP[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_IOBJ_CMP[] array, int index) 
		{
     		// The array needs room for all rows after index.
     		List.CopyTo(array, index);
		}
		}
}
