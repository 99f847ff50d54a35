/*
 * Holds RZX2_EPAR_NODE_PROPERTIES rows as an SAPTable. GetElementType gives the base class the row
 * type, and CreateNewRow gives it a factory for empty rows. The typed members forward to the
 * untyped base List.
 */
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[Serializable()]
	public class RZX2_EPAR_NODE_PROPERTIESTable: SAPTable
	{
		public override Type GetElementType()
		{
			return typeof( RZX2_EPAR_NODE_PROPERTIES );
		}

		public override object CreateNewRow()
		{
			return new RZX2_EPAR_NODE_PROPERTIES();
		}

		public RZX2_EPAR_NODE_PROPERTIES this[int index]
		{
			// The cast back to the row type relies on the stored item being an
			// RZX2_EPAR_NODE_PROPERTIES. The typed Add, Insert and setter here ensure that for
			// items added through them.
			get { return (RZX2_EPAR_NODE_PROPERTIES) (List[index]); }
			set { List[index] = value; }
		}

		public int Add(RZX2_EPAR_NODE_PROPERTIES value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RZX2_EPAR_NODE_PROPERTIES value)
		{
			List.Insert(index, value);
		}

		public int IndexOf(RZX2_EPAR_NODE_PROPERTIES value)
		{
			return List.IndexOf(value);
		}

		public bool Contains(RZX2_EPAR_NODE_PROPERTIES value)
		{
			return List.Contains(value);
		}

		public void Remove(RZX2_EPAR_NODE_PROPERTIES value)
		{
			List.Remove(value);
		}

		public void CopyTo(RZX2_EPAR_NODE_PROPERTIES[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
