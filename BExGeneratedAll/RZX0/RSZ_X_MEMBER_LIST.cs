using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_MEMBER_LIST
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_MEMBER_LIST",Length=192,Length2=384)]
	[Serializable()]
	public class RSZ_X_MEMBER_LIST : SAPStructure
	{
		/// <summary>
		/// Layout: CHAVL_INT 0 to 59, CHAVL_EXT 60 to 129, CHATEXT 130 to 189 and ACCESS 190 to
		/// 191. That is 192 bytes, matching Length.
		/// </summary>
		private string _CHAVL_INT;
		private string _CHAVL_EXT;
		private string _CHATEXT;
		private string _ACCESS;

		/// <summary>
		/// Merkmalswert (intern) 
		/// </summary>		
		[RfcFieldAttribute(AbapName="CHAVL_INT", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=0, Offset2=0)]
		[XmlElement(ElementName="CHAVL_--5fINT")]
		public string CHAVL_INT 
		{
			get { return _CHAVL_INT; }
			set { _CHAVL_INT = value; }
		}
		
		/// <summary>
		/// Merkmalswert (extern) 
		/// </summary>		
		[RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=70, Length2=140,Offset=60, Offset2=120)]
		[XmlElement(ElementName="CHAVL_--5fEXT")]
		public string CHAVL_EXT 
		{
			get { return _CHAVL_EXT; }
			set { _CHAVL_EXT = value; }
		}
		
		/// <summary>
		/// Merkmalstext 
		/// </summary>		
		[RfcFieldAttribute(AbapName="CHATEXT", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=60, Length2=120,Offset=130, Offset2=260)]
		[XmlElement(ElementName="CHATEXT")]
		public string CHATEXT 
		{
			get { return _CHATEXT; }
			set { _CHATEXT = value; }
		}
		
		/// <summary>
		/// Merkmalswert verbot = 0, erlaubt = 1 
		/// </summary>		
		[RfcFieldAttribute(AbapName="ACCESS", RfcType=RFCTYPE.RFCTYPE_NUM,Length=2, Length2=4,Offset=190, Offset2=380)]
		[XmlElement(ElementName="ACCESS")]
		public string ACCESS 
		{
			get { return _ACCESS; }
			set { _ACCESS = value; }
		}
	}
	
	
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_MEMBER_LIST vom Typ RSZ_X_MEMBER_LIST für SAP System BWP/130 
	/// - Tabelle mit InfoObject Attributen
	/// </summary>
    [Serializable()]
	public class RSZ_X_MEMBER_LISTTable : SAPTable
	{
		
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_MEMBER_LIST);			
		}
		
		public override object CreateNewRow()
		{
			return new RSZ_X_MEMBER_LIST();
		}

		public RSZ_X_MEMBER_LIST this[int index] 
		{
		    // Items that are not RSZ_X_MEMBER_LIST make this cast throw.
		    get { return (RSZ_X_MEMBER_LIST)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_MEMBER_LIST value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_MEMBER_LIST value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_MEMBER_LIST value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_MEMBER_LIST value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_MEMBER_LIST value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_MEMBER_LIST[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_MEMBER_LIST[] array, int index) 
		{
     		// The destination must hold every row from index onward, or CopyTo throws.
     		List.CopyTo(array, index);
		}
		}
}
