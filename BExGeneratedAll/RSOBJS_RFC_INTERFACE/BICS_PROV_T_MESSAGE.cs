/*
 * Keeps an ordered, typed list of BICS_PROV_MESSAGE rows for the connector's table type. Each
 * member forwards to the inherited List and adds a cast on the way out, so callers get
 * BICS_PROV_MESSAGE rather than object.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
	using System;
	
	/// <summary>
	///Corresponds to ABAP table type "BICS_PROV_T_MESSAGE".
	///</summary>
	[Serializable()]
	public class BICS_PROV_T_MESSAGE : SAP.Connector.SAPTable
	{
		/// <summary>
		/// Names the row type of the table and has to agree with the type CreateNewRow builds.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(BICS_PROV_MESSAGE);
		}
		
		public override object CreateNewRow()
		{
			return new BICS_PROV_MESSAGE();
		}
		
		public BICS_PROV_MESSAGE this[int index]
		{
		// An element of another type put into List through the untyped base makes this cast throw
		// InvalidCastException. A null element comes back as null.
		get { return (BICS_PROV_MESSAGE)List[index]; }
		set { List[index] = value; }
		}
		
		public int Add(BICS_PROV_MESSAGE value)
		{
			// Returns the index that List.Add reports for the new row.
			return List.Add(value);
		}
		
		public void Insert(int index, BICS_PROV_MESSAGE value)
		{
			List.Insert(index, value);
		}
		
		public int IndexOf(BICS_PROV_MESSAGE value)
		{
			return List.IndexOf(value);
		}
		
		public bool Contains(BICS_PROV_MESSAGE value)
		{
			return List.Contains(value);
		}
		
		public void Remove(BICS_PROV_MESSAGE value)
		{
			List.Remove(value);
		}
		
		public void CopyTo(BICS_PROV_MESSAGE[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
