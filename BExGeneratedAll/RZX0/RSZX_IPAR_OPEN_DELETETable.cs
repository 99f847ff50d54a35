/*
 * Gives a typed list of RSZX_IPAR_OPEN_DELETE rows over SAPTable. GetElementType and CreateNewRow
 * identify the row class to the base. The indexer, Add, Insert, IndexOf, Contains, Remove and
 * CopyTo pass straight through to the base List.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	public class RSZX_IPAR_OPEN_DELETETable : SAPTable
	{
		public override Type GetElementType()
		{
			return typeof(RSZX_IPAR_OPEN_DELETE);
		}
		public override object CreateNewRow()
		{
			return new RSZX_IPAR_OPEN_DELETE();
		}
		public RSZX_IPAR_OPEN_DELETE this[int index]   {
			// The cast here is where a wrongly typed object added through the untyped List would
			// surface as InvalidCastException.
			get { return (RSZX_IPAR_OPEN_DELETE)List[index]; }
			set { List[index] = value; }
		}
		public int Add(RSZX_IPAR_OPEN_DELETE value)
		{
			return List.Add(value);
		}
		public void Insert(int index, RSZX_IPAR_OPEN_DELETE value)
		{
			// Rows at and after index move up one place, because insertion goes straight to the
			// base List.
			List.Insert(index,value);
		}
		public int IndexOf(RSZX_IPAR_OPEN_DELETE value)
		{
			return List.IndexOf(value);
		}
		public bool Contains(RSZX_IPAR_OPEN_DELETE value)
		{
			return List.Contains(value);
		}
		public void Remove(RSZX_IPAR_OPEN_DELETE value)
		{
			List.Remove(value);
		}
		public void CopyTo(RSZX_IPAR_OPEN_DELETE[] array, int index)
		{
			List.CopyTo(array, index);
		}
		public RSZX_IPAR_OPEN_DELETETable()
		{
		}	}
}
