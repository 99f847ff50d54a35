using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSZW_BLOBDATA.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSZW_BLOBDATA", Length = 255, Length2 = 255)]
	[Serializable()]
	public class RSZW_BLOBDATA : SAPStructure
	{
		/// <summary>
		/// LINE is raw bytes of fixed width 255 in both layouts, since bytes do not widen as
		/// characters do.
		/// </summary>
		private byte[] _LINE;

		/// <summary>
		/// Gets or sets the LINE field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "LINE", RfcType = RFCTYPE.RFCTYPE_BYTE, Length = 255, Length2 = 255, Offset = 0, Offset2 = 0)]				
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public byte[] LINE
		{
			get
			{
				return _LINE;
			}
			set
			{
		        // The array is stored as given, without copying or length checks. An array that is
		        // shorter, longer or null is left to the connector to handle.
		        _LINE = value;	
			}
		}
	}

	/// <summary>
	///  Structure RSZW_BLOBDATA as Table.
	/// </summary>
	[Serializable()]
	public class RSZW_BLOBDATATable : SAPTable
	{	
		/// <summary>
		/// Gets the type used for the indexer.
		/// </summary>
		/// <returns>Type used for the indexer.</returns>
		public override System.Type GetElementType()
		{
			// Keep this type in step with CreateNewRow and the indexer cast. The connector uses it
			// to build rows of this table.
			return typeof(RSZW_BLOBDATA);
		}
		
		/// <summary>
		/// Creates a new row.
		/// </summary>
		/// <returns>System.Object. Must be cast to the proper type.</returns>	
		public override object CreateNewRow()
		{
			// The new row has a null LINE until it is set.
			return new RSZW_BLOBDATA();
		}
		
		/// <summary>
		/// Gets the .NET structure at the specified index in the ABAP table.
		/// </summary>
		/// <param name="index">Index within the ABAP table.</param>
		/// <returns>.NET structure at the specified index. </returns>
		public RSZW_BLOBDATA this[int index] 
		{
			// The cast throws InvalidCastException if a foreign object sits in the underlying
			// list.
			get	{ return (RSZW_BLOBDATA)this.List[index]; }
			set { this.List[index] = value; }
		}
		
		/// <summary>
		/// Adds a RSZW_BLOBDATA to the  RSTable.
		/// </summary>
		/// <param name="value">The RSZW_BLOBDATA to add to the table.</param>
		/// <returns>int</returns>
		public int Add(RSZW_BLOBDATA value)
		{
			// Returns the index of the appended row. The table keeps insertion order, which
			// matters when rows form consecutive chunks of one block.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Inserts a RSZW_BLOBDATA to the  Table.
		/// </summary>
		/// <param name="index">The 0-based index in the table </param>
		/// <param name="value">The RSZW_BLOBDATA to insert into the table.</param>
		public void Insert(int index, RSZW_BLOBDATA value)
		{
			// Inserting shifts the later rows up by one. An index outside 0..Count throws.
			this.List.Insert( index, value );
		}

		/// <summary>
		/// Gets the .NET structure index in the  Table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBDATA to find in the RSTable.</param>
		/// <returns>Int32, the 0-based index or -1 if not found</returns>
		public int IndexOf(RSZW_BLOBDATA value)
		{
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check whether the .NET structure exists in the table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBDATA to check.</param>
		/// <returns>Boolean</returns>
		public bool Contains(RSZW_BLOBDATA value)
		{
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Removes the .Net structure instance from the  table.
		/// </summary>
		/// <param name="value">The RSZW_BLOBDATA to remove.</param>
		public void Remove(RSZW_BLOBDATA value)
		{
			this.List.Remove(value);
		}	
		
		/// <summary>
		/// Copies the .Net table to a typed array.
		/// </summary>
		/// <param name="array">The RSZW_BLOBDATA[] array to copy the table into.</param>
		/// <param name="index">The 0-based starting index in the array.</param>
		public void CopyTo(RSZW_BLOBDATA[] array, int index) 			
		{
			((ICollection)this.List).CopyTo(array, index);
		}
	}
}
