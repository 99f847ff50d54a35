/*
 * SAPTable of RZX2_IPAR_NODE_PROPERTIES rows. The two overrides name the row type and create blank
 * rows for the base class to fill. Every other member forwards to the untyped base List, and the
 * indexer casts stored items back to RZX2_IPAR_NODE_PROPERTIES.
 */
using System;
using SAP.Connector;


namespace dramevel.bi.et.Communication.RZX2 {
	[Serializable()]
	public class RZX2_IPAR_NODE_PROPERTIESTable: SAPTable
	{
		public override Type GetElementType()
		{
			return typeof( RZX2_IPAR_NODE_PROPERTIES );
		}

		public override object CreateNewRow()
		{
			return new RZX2_IPAR_NODE_PROPERTIES();
		}

		public RZX2_IPAR_NODE_PROPERTIES this[int index]
		{
			get { return (RZX2_IPAR_NODE_PROPERTIES) (List[index]); }
			set { List[index] = value; }
		}

		public int Add(RZX2_IPAR_NODE_PROPERTIES value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RZX2_IPAR_NODE_PROPERTIES value)
		{
			List.Insert(index, value);
		}

		public int IndexOf(RZX2_IPAR_NODE_PROPERTIES value)
		{
			return List.IndexOf(value);
		}

		public bool Contains(RZX2_IPAR_NODE_PROPERTIES value)
		{
			return List.Contains(value);
		}

		public void Remove(RZX2_IPAR_NODE_PROPERTIES value)
		{
			List.Remove(value);
		}

		public void CopyTo(RZX2_IPAR_NODE_PROPERTIES[] array, int index)
		{
			List.CopyTo(array, index);
		}
	}
}
