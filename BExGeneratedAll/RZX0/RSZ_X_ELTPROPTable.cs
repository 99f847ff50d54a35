using System;
using System.Xml.Serialization;
using System.Collections;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC Abap Table class generated from ABAP Dictionary structure: 
	/// Tabelle RSZ_X_ELTPROP vom Typ RSZ_X_ELTPROP für SAP System BWP/130 
	/// - Attribute für Eingabefelder (UID)
	/// </summary>
    [Serializable()]
	public class RSZ_X_ELTPROPTable : SAPTable
	{
		
		/// <summary>
		/// The connector calls this to learn which row type the table holds, so it must stay in
		/// step with CreateNewRow and the typed members below.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RSZ_X_ELTPROP);			
		}
		
		/// <summary>
		/// Rows are built through this factory, so every row in the table is a fresh RSZ_X_ELTPROP.
		/// </summary>
		public override object CreateNewRow()
		{
			return new RSZ_X_ELTPROP();
		}

		/// <summary>
		/// The getter casts each stored item, so an item of another type put into List would throw
		/// InvalidCastException here.
		/// </summary>
		public RSZ_X_ELTPROP this[int index] 
		{
		    get { return (RSZ_X_ELTPROP)List[index]; }
			set { List[index] = value;}
		}

		public int Add(RSZ_X_ELTPROP value)
		{
			return List.Add(value);
		}
		
		public void Insert(int index, RSZ_X_ELTPROP value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(RSZ_X_ELTPROP value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(RSZ_X_ELTPROP value)
		{
			return List.Contains(value);
		}
		
		public void Remove(RSZ_X_ELTPROP value)
		{
			List.Remove(value);
		}
		
        /// <summary>
		/// Copies the ArrayList to an existing one-dimensional RSZ_X_ELTPROP[].
		/// </summary>
		/// <param name="array">The one-dimensional System.Array that is the destination of the elements copied from ArrayList. The System.Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(RSZ_X_ELTPROP[] array, int index) 
		{
     		// The array must have room from index to its end for every row, or CopyTo throws.
     		List.CopyTo(array, index);
		}
		}
}
