using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSDT_X_HEADTXT.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSDT_X_HEADTXT", Length = 92, Length2 = 184)]
	[Serializable()]
	public class RSDT_X_HEADTXT : SAPStructure
	{
		/// <summary>
		/// The record is 92 characters narrow (30 + 1 + 1 + 60) and 184 wide. With no integer or
		/// packed field, every wide offset is exactly twice the narrow one.
		/// </summary>
		private string _OBJID;
		private string _OBJVERS;
		private string _LANGU;
		private string _TXTLG;

		/// <summary>
		/// Gets or sets the OBJID field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OBJID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OBJID
		{
			get
			{
				return _OBJID;
			}
			set
			{
		        _OBJID = value;	
			}
		}
		/// <summary>
		/// Gets or sets the OBJVERS field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OBJVERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 30, Offset2 = 60)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OBJVERS
		{
			get
			{
				return _OBJVERS;
			}
			set
			{
		        _OBJVERS = value;	
			}
		}
		/// <summary>
		/// Gets or sets the LANGU field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "LANGU", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 31, Offset2 = 62)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string LANGU
		{
			// LANGU is one character wide. The setter does not check the length of the value.
			get
			{
				return _LANGU;
			}
			set
			{
		        _LANGU = value;	
			}
		}
		/// <summary>
		/// Gets or sets the TXTLG field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "TXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 32, Offset2 = 64)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string TXTLG
		{
			get
			{
				return _TXTLG;
			}
			set
			{
		        _TXTLG = value;	
			}
		}
	}

	/// <summary>
	///  Structure RSDT_X_HEADTXT as Table.
	/// </summary>
	[Serializable()]
	public class RSDT_X_HEADTXTTable : SAPTable
	{	
		/// <summary>
		/// Gets the type used for the indexer.
		/// </summary>
		/// <returns>Type used for the indexer.</returns>
		public override System.Type GetElementType()
		{
			// The row type here must match CreateNewRow and the indexer cast, or rows filled by
			// the connector cannot be read back through the typed members.
			return typeof(RSDT_X_HEADTXT);
		}
		
		/// <summary>
		/// Creates a new row.
		/// </summary>
		/// <returns>System.Object. Must be cast to the proper type.</returns>	
		public override object CreateNewRow()
		{
			// Returns a fresh row with every field null. Callers cast the result to
			// RSDT_X_HEADTXT.
			return new RSDT_X_HEADTXT();
		}
		
		/// <summary>
		/// Gets the .NET structure at the specified index in the ABAP table.
		/// </summary>
		/// <param name="index">Index within the ABAP table.</param>
		/// <returns>.NET structure at the specified index. </returns>
		public RSDT_X_HEADTXT this[int index] 
		{
			// The cast throws InvalidCastException if some other object was put into the
			// underlying list by another path.
			get	{ return (RSDT_X_HEADTXT)this.List[index]; }
			set { this.List[index] = value; }
		}
		
		/// <summary>
		/// Adds a RSDT_X_HEADTXT to the  RSTable.
		/// </summary>
		/// <param name="value">The RSDT_X_HEADTXT to add to the table.</param>
		/// <returns>int</returns>
		public int Add(RSDT_X_HEADTXT value)
		{
			// Returns the 0-based position of the new row. Duplicates are allowed, so the same
			// instance can appear more than once.
			return this.List.Add(value);
		}
		
		/// <summary>
		/// Inserts a RSDT_X_HEADTXT to the  Table.
		/// </summary>
		/// <param name="index">The 0-based index in the table </param>
		/// <param name="value">The RSDT_X_HEADTXT to insert into the table.</param>
		public void Insert(int index, RSDT_X_HEADTXT value)
		{
			this.List.Insert( index, value );
		}

		/// <summary>
		/// Gets the .NET structure index in the  Table.
		/// </summary>
		/// <param name="value">The RSDT_X_HEADTXT to find in the RSTable.</param>
		/// <returns>Int32, the 0-based index or -1 if not found</returns>
		public int IndexOf(RSDT_X_HEADTXT value)
		{
			// Lookup goes through the list's equality test. With duplicates, only the first
			// position is reported.
			return this.List.IndexOf(value);
		}
		
		/// <summary>
		/// Check whether the .NET structure exists in the table.
		/// </summary>
		/// <param name="value">The RSDT_X_HEADTXT to check.</param>
		/// <returns>Boolean</returns>
		public bool Contains(RSDT_X_HEADTXT value)
		{
			return this.List.Contains(value);
		}
		
		/// <summary>
		/// Removes the .Net structure instance from the  table.
		/// </summary>
		/// <param name="value">The RSDT_X_HEADTXT to remove.</param>
		public void Remove(RSDT_X_HEADTXT value)
		{
			// Removes only the first matching row. Nothing happens if no row matches.
			this.List.Remove(value);
		}	
		
		/// <summary>
		/// Copies the .Net table to a typed array.
		/// </summary>
		/// <param name="array">The RSDT_X_HEADTXT[] array to copy the table into.</param>
		/// <param name="index">The 0-based starting index in the array.</param>
		public void CopyTo(RSDT_X_HEADTXT[] array, int index) 			
		{
			((ICollection)this.List).CopyTo(array, index);
		}
	}
}
