/*
 * Typed list of RSZW_USELIST rows built on SAPTable. GetElementType and CreateNewRow tell the base
 * class which row type to create when it fills the table. The remaining members pass straight
 * through to the base List and only fix the element type.
 */
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[Serializable()]
	public class RSZW_USELISTTable: SAPTable
	{
		public override Type GetElementType()
		{
			return typeof( RSZW_USELIST );
		}

		public override object CreateNewRow()
		{
			return new RSZW_USELIST();
		}

		public RSZW_USELIST this[int index]
		{
			get { return (RSZW_USELIST) (List[index]); }
			set { List[index] = value; }
		}

		public int Add(RSZW_USELIST value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RSZW_USELIST value)
		{
			List.Insert(index, value);
		}

		public int IndexOf(RSZW_USELIST value)
		{
			return List.IndexOf(value);
		}

		public bool Contains(RSZW_USELIST value)
		{
			return List.Contains(value);
		}

		public void Remove(RSZW_USELIST value)
		{
			List.Remove(value);
		}

		public void CopyTo(RSZW_USELIST[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
