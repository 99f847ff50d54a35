/*
 * Typed SAPTable of W3HTML rows. GetElementType and CreateNewRow tell the base class to build
 * W3HTML rows. The remaining members forward to the base List, so row order follows insertion and
 * Insert shifts the later rows.
 */
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[Serializable()]
	public class W3HTMLTable: SAPTable
	{
		public override Type GetElementType()
		{
			return typeof( W3HTML );
		}

		public override object CreateNewRow()
		{
			return new W3HTML();
		}

		public W3HTML this[int index]
		{
			get { return (W3HTML) (List[index]); }
			set { List[index] = value; }
		}

		public int Add(W3HTML value)
		{
			return List.Add(value);
		}

		public void Insert(int index, W3HTML value)
		{
			List.Insert(index, value);
		}

		public int IndexOf(W3HTML value)
		{
			return List.IndexOf(value);
		}

		public bool Contains(W3HTML value)
		{
			return List.Contains(value);
		}

		public void Remove(W3HTML value)
		{
			List.Remove(value);
		}

		public void CopyTo(W3HTML[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
