using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSZW_EPAR_ITEMGET.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSZW_EPAR_ITEMGET", Length = 1, Length2 = 2)]
	[Serializable()]
	public class RSZW_EPAR_ITEMGET : SAPStructure
	{
		/// <summary>
		/// DUMMY is the structure's only field, one character wide (2 in the wide layout), so the
		/// record is never zero length.
		/// </summary>
		private string _DUMMY;

		/// <summary>
		/// Gets or sets the DUMMY field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "DUMMY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string DUMMY
		{
			get
			{
				return _DUMMY;
			}
			set
			{
		        // Nothing is checked on set. A longer string is passed on as is.
		        _DUMMY = value;	
			}
		}
	}

	/// <summary>
	///  Structure RSZW_EPAR_ITEMGET as Table.
	/// </summary>
	[Serializable()]
	public class RSZW_EPAR_ITEMGETTable : SAPTable
	{	
		/// <summary>
		/// Gets the type used for the indexer.
		/// </summary>
		/// <returns>Type used for the indexer.</returns>
		public override System.Type GetElementType()
		{
			// Keep this type in step with CreateNewRow and the indexer cast.
			return typeof(RSZW_EPAR_ITEMGET);
		}
		
		/// <summary>
		/// Creates a new row.
		/// </summary>
		/// <returns>System.Object. Must be cast to the proper type.</returns>	
		public override object CreateNewRow()
		{
			// The new row has a null DUMMY.
			return new RSZW_EPAR_ITEMGET();
		}
		
		/// <summary>
		/// Gets the .NET structure at the specified index in the ABAP table.
		/// </summary>
		/// <param name="index">Index within the ABAP table.</param>
		/// <returns>.NET structure at the specified index. </returns>
		public RSZW_EPAR_ITEMGET this[int index] 
		{
			// The cast throws InvalidCastException on a foreign entry.
			get	{ return (RSZW_EPAR_ITEMGET)this.List[index]; }
			set { this.List[index] = value; }
		}
		
		/// <summary>
		/// Adds a RSZW_EPAR_ITEMGET to the  RSTable.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ITEMGET to add to the table.</param>
		/// <returns>int</returns>
		public int Add(RSZW_EPAR_ITEMGET value)
		{
			// Returns the index of the appended row. Duplicates are allowed.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Inserts a RSZW_EPAR_ITEMGET to the  Table.
		/// </summary>
		/// <param name="index">The 0-based index in the table </param>
		/// <param name="value">The RSZW_EPAR_ITEMGET to insert into the table.</param>
		public void Insert(int index, RSZW_EPAR_ITEMGET value)
		{
			// An index outside 0..Count throws.
			this.List.Insert( index, value );
		}

		/// <summary>
		/// Gets the .NET structure index in the  Table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ITEMGET to find in the RSTable.</param>
		/// <returns>Int32, the 0-based index or -1 if not found</returns>
		public int IndexOf(RSZW_EPAR_ITEMGET value)
		{
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check whether the .NET structure exists in the table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ITEMGET to check.</param>
		/// <returns>Boolean</returns>
		public bool Contains(RSZW_EPAR_ITEMGET value)
		{
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Removes the .Net structure instance from the  table.
		/// </summary>
		/// <param name="value">The RSZW_EPAR_ITEMGET to remove.</param>
		public void Remove(RSZW_EPAR_ITEMGET value)
		{
			this.List.Remove(value);
		}	
		
		/// <summary>
		/// Copies the .Net table to a typed array.
		/// </summary>
		/// <param name="array">The RSZW_EPAR_ITEMGET[] array to copy the table into.</param>
		/// <param name="index">The 0-based starting index in the array.</param>
		public void CopyTo(RSZW_EPAR_ITEMGET[] array, int index) 			
		{
			((ICollection)this.List).CopyTo(array, index);
		}
	}
}
