using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSZW_EPAR_ESCAPE.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSZW_EPAR_ESCAPE", Length = 1024, Length2 = 2048)]
	[Serializable()]
	public class RSZW_EPAR_ESCAPE : SAPStructure
	{
		/// <summary>
		/// The single field takes the whole record: 1024 characters narrow and 2048 wide.
		/// </summary>
		private string _STRVALUE;

		/// <summary>
		/// Gets or sets the STRVALUE field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "STRVALUE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1024, Length2 = 2048, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string STRVALUE
		{
			get
			{
				return _STRVALUE;
			}
			set
			{
		        // Values over 1024 characters are not cut here. Any truncation is up to the
		        // connector or the backend.
		        _STRVALUE = value;	
			}
		}
	}

	/// <summary>
	///  Structure RSZW_EPAR_ESCAPE as Table.
	/// </summary>
	[Serializable()]
	public class RSZW_EPAR_ESCAPETable : SAPTable
	{	
		/// <summary>
		/// Gets the type used for the indexer.
		/// </summary>
		/// <returns>Type used for the indexer.</returns>
		public override System.Type GetElementType()
		{
			// Keep this type in step with CreateNewRow and the indexer cast.
			return typeof(RSZW_EPAR_ESCAPE);
		}
		
		/// <summary>
		/// Creates a new row.
		/// </summary>
		/// <returns>System.Object. Must be cast to the proper type.</returns>	
		public override object CreateNewRow()
		{
			// The new row holds a null STRVALUE.
			return new RSZW_EPAR_ESCAPE();
		}
		
		/// <summary>
		/// Gets the .NET structure at the specified index in the ABAP table.
		/// </summary>
		/// <param name="index">Index within the ABAP table.</param>
		/// <returns>.NET structure at the specified index. </returns>
		public RSZW_EPAR_ESCAPE this[int index] 
		{
			// The cast throws InvalidCastException if the list holds another type.
			get	{ return (RSZW_EPAR_ESCAPE)this.List[index]; }
			set { this.List[index] = value; }
		}
		
		/// <summary>
		/// Adds a RSZW_EPAR_ESCAPE to the  RSTable.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ESCAPE to add to the table.</param>
		/// <returns>int</returns>
		public int Add(RSZW_EPAR_ESCAPE value)
		{
			// Returns the position of the new row. Rows keep insertion order.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Inserts a RSZW_EPAR_ESCAPE to the  Table.
		/// </summary>
		/// <param name="index">The 0-based index in the table </param>
		/// <param name="value">The RSZW_EPAR_ESCAPE to insert into the table.</param>
		public void Insert(int index, RSZW_EPAR_ESCAPE value)
		{
			// An index outside 0..Count throws. Later rows shift up.
			this.List.Insert( index, value );
		}

		/// <summary>
		/// Gets the .NET structure index in the  Table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ESCAPE to find in the RSTable.</param>
		/// <returns>Int32, the 0-based index or -1 if not found</returns>
		public int IndexOf(RSZW_EPAR_ESCAPE value)
		{
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check whether the .NET structure exists in the table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ESCAPE to check.</param>
		/// <returns>Boolean</returns>
		public bool Contains(RSZW_EPAR_ESCAPE value)
		{
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Removes the .Net structure instance from the  table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ESCAPE to remove.</param>
		public void Remove(RSZW_EPAR_ESCAPE value)
		{
			this.List.Remove(value);
		}	
		
		/// <summary>
		/// Copies the .Net table to a typed array.
		/// </summary>
		/// <param name="array">The RSZW_EPAR_ESCAPE[] array to copy the table into.</param>
		/// <param name="index">The 0-based starting index in the array.</param>
		public void CopyTo(RSZW_EPAR_ESCAPE[] array, int index) 			
		{
			((ICollection)this.List).CopyTo(array, index);
		}
	}
}
