using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSZW_BLOBINFO.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSZW_BLOBINFO", Length = 74, Length2 = 148)]
	[Serializable()]
	public class RSZW_BLOBINFO : SAPStructure
	{
		/// <summary>
		/// The record is 74 characters narrow: 60 + 12 + 2. It is 148 wide, double because all
		/// three fields are character-based.
		/// </summary>
		private string _BLOBID;
		/// <summary>
		/// BLOBLEN is a NUM field of 12 digits held as a string. Callers must parse it, and values
		/// beyond 12 digits cannot be represented.
		/// </summary>
		private string _BLOBLEN;
		/// <summary>
		/// CHARTTYPE is likewise a 2-digit NUM string, not an integer.
		/// </summary>
		private string _CHARTTYPE;

		/// <summary>
		/// Gets or sets the BLOBID field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "BLOBID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string BLOBID
		{
			get
			{
				return _BLOBID;
			}
			set
			{
		        _BLOBID = value;	
			}
		}
		/// <summary>
		/// Gets or sets the BLOBLEN field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "BLOBLEN", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 12, Length2 = 24, Offset = 60, Offset2 = 120)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string BLOBLEN
		{
			get
			{
				return _BLOBLEN;
			}
			set
			{
		        _BLOBLEN = value;	
			}
		}
		/// <summary>
		/// Gets or sets the CHARTTYPE field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "CHARTTYPE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 72, Offset2 = 144)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string CHARTTYPE
		{
			get
			{
				return _CHARTTYPE;
			}
			set
			{
		        _CHARTTYPE = value;	
			}
		}
	}

	/// <summary>
	///  Structure RSZW_BLOBINFO as Table.
	/// </summary>
	[Serializable()]
	public class RSZW_BLOBINFOTable : SAPTable
	{	
		/// <summary>
		/// Gets the type used for the indexer.
		/// </summary>
		/// <returns>Type used for the indexer.</returns>
		public override System.Type GetElementType()
		{
			// Must agree with CreateNewRow and the indexer cast so rows from the connector map to
			// RSZW_BLOBINFO.
			return typeof(RSZW_BLOBINFO);
		}
		
		/// <summary>
		/// Creates a new row.
		/// </summary>
		/// <returns>System.Object. Must be cast to the proper type.</returns>	
		public override object CreateNewRow()
		{
			// A new row starts with all three strings null.
			return new RSZW_BLOBINFO();
		}
		
		/// <summary>
		/// Gets the .NET structure at the specified index in the ABAP table.
		/// </summary>
		/// <param name="index">Index within the ABAP table.</param>
		/// <returns>.NET structure at the specified index. </returns>
		public RSZW_BLOBINFO this[int index] 
		{
			// The cast throws InvalidCastException if the underlying list holds another type.
			get	{ return (RSZW_BLOBINFO)this.List[index]; }
			set { this.List[index] = value; }
		}
		
		/// <summary>
		/// Adds a RSZW_BLOBINFO to the  RSTable.
		/// </summary>
		/// <param name="value">The RSZW_BLOBINFO to add to the table.</param>
		/// <returns>int</returns>
		public int Add(RSZW_BLOBINFO value)
		{
			// Returns the 0-based index of the added row. The same instance may be added more than
			// once.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Inserts a RSZW_BLOBINFO to the  Table.
		/// </summary>
		/// <param name="index">The 0-based index in the table </param>
		/// <param name="value">The RSZW_BLOBINFO to insert into the table.</param>
		public void Insert(int index, RSZW_BLOBINFO value)
		{
			this.List.Insert( index, value );
		}

		/// <summary>
		/// Gets the .NET structure index in the  Table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBINFO to find in the RSTable.</param>
		/// <returns>Int32, the 0-based index or -1 if not found</returns>
		public int IndexOf(RSZW_BLOBINFO value)
		{
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check whether the .NET structure exists in the table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBINFO to check.</param>
		/// <returns>Boolean</returns>
		public bool Contains(RSZW_BLOBINFO value)
		{
			// Uses the list's equality test, so the answer depends on how rows compare.
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Removes the .Net structure instance from the  table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBINFO to remove.</param>
		public void Remove(RSZW_BLOBINFO value)
		{
			this.List.Remove(value);
		}	
		
		/// <summary>
		/// Copies the .Net table to a typed array.
		/// </summary>
		/// <param name="array">The RSZW_BLOBINFO[] array to copy the table into.</param>
		/// <param name="index">The 0-based starting index in the array.</param>
		public void CopyTo(RSZW_BLOBINFO[] array, int index) 			
		{
			((ICollection)this.List).CopyTo(array, index);
		}
	}
}
