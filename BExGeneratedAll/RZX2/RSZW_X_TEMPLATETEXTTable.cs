/*
 * Typed collection of RSZW_X_TEMPLATETEXT rows on top of SAPTable. The two overrides tell the base
 * class which row type it holds and how to make a blank row. The other members only forward to the
 * base List, and the indexer casts each stored item back to the row type.
 */
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[Serializable()]
	public class RSZW_X_TEMPLATETEXTTable: SAPTable
	{
		public override Type GetElementType()
		{
			return typeof( RSZW_X_TEMPLATETEXT );
		}

		public override object CreateNewRow()
		{
			return new RSZW_X_TEMPLATETEXT();
		}

		public RSZW_X_TEMPLATETEXT this[int index]
		{
			get { return (RSZW_X_TEMPLATETEXT) (List[index]); }
			set { List[index] = value; }
		}

		public int Add(RSZW_X_TEMPLATETEXT value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RSZW_X_TEMPLATETEXT value)
		{
			List.Insert(index, value);
		}

		public int IndexOf(RSZW_X_TEMPLATETEXT value)
		{
			return List.IndexOf(value);
		}

		public bool Contains(RSZW_X_TEMPLATETEXT value)
		{
			return List.Contains(value);
		}

		public void Remove(RSZW_X_TEMPLATETEXT value)
		{
			List.Remove(value);
		}

		public void CopyTo(RSZW_X_TEMPLATETEXT[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
