/*
 * Wraps SAPTable as a list of RSZX_IPAR_SHAPE_DOWNLOAD rows. GetElementType and CreateNewRow tell
 * the base what to hold, and the typed members forward each call to the base List.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	public class RSZX_IPAR_SHAPE_DOWNLOADTable : SAPTable
	{
		public override Type GetElementType()
		{
			return typeof(RSZX_IPAR_SHAPE_DOWNLOAD);
		}
		public override object CreateNewRow()
		{
			// Each call returns a separate empty row whose properties are all null until set.
			return new RSZX_IPAR_SHAPE_DOWNLOAD();
		}
		public RSZX_IPAR_SHAPE_DOWNLOAD this[int index]   {
			// A non-matching object stored through the untyped List makes this cast throw
			// InvalidCastException.
			get { return (RSZX_IPAR_SHAPE_DOWNLOAD)List[index]; }
			set { List[index] = value; }
		}
		public int Add(RSZX_IPAR_SHAPE_DOWNLOAD value)
		{
			return List.Add(value);
		}
		public void Insert(int index, RSZX_IPAR_SHAPE_DOWNLOAD value)
		{
			List.Insert(index,value);
		}
		public int IndexOf(RSZX_IPAR_SHAPE_DOWNLOAD value)
		{
			return List.IndexOf(value);
		}
		public bool Contains(RSZX_IPAR_SHAPE_DOWNLOAD value)
		{
			return List.Contains(value);
		}
		public void Remove(RSZX_IPAR_SHAPE_DOWNLOAD value)
		{
			List.Remove(value);
		}
		public void CopyTo(RSZX_IPAR_SHAPE_DOWNLOAD[] array, int index)
		{
			List.CopyTo(array, index);
		}
		public RSZX_IPAR_SHAPE_DOWNLOADTable()
		{
		}	}
}
