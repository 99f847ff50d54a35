/*
 * Keeps an ordered list of RSZX_IPAR_MEMBER_TEXT_GET rows on top of SAPTable. GetElementType and
 * CreateNewRow tell the base which row class it holds, and the other members wrap its untyped List
 * with typed signatures.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	[Serializable()]
	public class RSZX_IPAR_MEMBER_TEXT_GETTable : SAPTable
	{
		public override Type GetElementType()
		{
			return typeof(RSZX_IPAR_MEMBER_TEXT_GET);
		}
		public override object CreateNewRow()
		{
			// A new empty row is built on each call, so every caller gets its own instance rather
			// than a shared one.
			return new RSZX_IPAR_MEMBER_TEXT_GET();
		}
		public RSZX_IPAR_MEMBER_TEXT_GET this[int index]   {
			// The cast throws InvalidCastException if a row of another type was put into List
			// through the untyped base.
			get { return (RSZX_IPAR_MEMBER_TEXT_GET)List[index]; }
			set { List[index] = value; }
		}
		public int Add(RSZX_IPAR_MEMBER_TEXT_GET value)
		{
			return List.Add(value);
		}
		public void Insert(int index, RSZX_IPAR_MEMBER_TEXT_GET value)
		{
			List.Insert(index,value);
		}
		public int IndexOf(RSZX_IPAR_MEMBER_TEXT_GET value)
		{
			return List.IndexOf(value);
		}
		public bool Contains(RSZX_IPAR_MEMBER_TEXT_GET value)
		{
			return List.Contains(value);
		}
		public void Remove(RSZX_IPAR_MEMBER_TEXT_GET value)
		{
			List.Remove(value);
		}
		public void CopyTo(RSZX_IPAR_MEMBER_TEXT_GET[] array, int index)
		{
			List.CopyTo(array, index);
		}
		public RSZX_IPAR_MEMBER_TEXT_GETTable()
		{
		}	}
}
