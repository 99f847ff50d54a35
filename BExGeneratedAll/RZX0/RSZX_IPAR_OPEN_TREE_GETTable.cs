/*
 * Keeps RSZX_IPAR_OPEN_TREE_GET rows as a typed list on SAPTable. The overrides give the base the
 * row class and fresh instances of it, and the remaining members wrap the untyped base List.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	public class RSZX_IPAR_OPEN_TREE_GETTable : SAPTable
	{
		public override Type GetElementType()
		{
			return typeof(RSZX_IPAR_OPEN_TREE_GET);
		}
		public override object CreateNewRow()
		{
			return new RSZX_IPAR_OPEN_TREE_GET();
		}
		public RSZX_IPAR_OPEN_TREE_GET this[int index]   {
			// The getter casts, so a null entry returns null and a wrongly typed entry throws
			// InvalidCastException.
			get { return (RSZX_IPAR_OPEN_TREE_GET)List[index]; }
			set { List[index] = value; }
		}
		public int Add(RSZX_IPAR_OPEN_TREE_GET value)
		{
			return List.Add(value);
		}
		public void Insert(int index, RSZX_IPAR_OPEN_TREE_GET value)
		{
			List.Insert(index,value);
		}
		public int IndexOf(RSZX_IPAR_OPEN_TREE_GET value)
		{
			return List.IndexOf(value);
		}
		public bool Contains(RSZX_IPAR_OPEN_TREE_GET value)
		{
			return List.Contains(value);
		}
		public void Remove(RSZX_IPAR_OPEN_TREE_GET value)
		{
			// Removal is left to the base List, which decides what happens when the row is absent.
			List.Remove(value);
		}
		public void CopyTo(RSZX_IPAR_OPEN_TREE_GET[] array, int index)
		{
			List.CopyTo(array, index);
		}
		public RSZX_IPAR_OPEN_TREE_GETTable()
		{
		}	}
}
