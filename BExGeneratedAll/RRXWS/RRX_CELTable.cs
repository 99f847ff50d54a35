/*
 * Typed SAPTable collection for RRX_CEL rows, forwarding add, insert, search, removal and copy to
 * the inherited List.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    public class RRX_CELTable : SAPTable
    {
	public override Type GetElementType()
	{
	return typeof(RRX_CEL);
	}

	/// <summary>
	/// Returns a new RRX_CEL with every string field null and both int fields 0, because the class
	/// declares no initializers.
	/// </summary>
	public override object CreateNewRow()
	{
	return new RRX_CEL();
	}

	/// <summary>
	/// The getter casts, so an element that is not an RRX_CEL fails when read.
	/// </summary>
	public RRX_CEL this[int index]
         {
         get
         {
         return (RRX_CEL)List[index];
         }
         set
	 { 
        	List[index] = value;
         }
         }

	public int Add(RRX_CEL value)
	{
	return(List.Add(value));
	}

	public void Insert(int index, RRX_CEL value)
	{
	List.Insert(index, value);
	}

	public int IndexOf(RRX_CEL value)
	{
	return(List.IndexOf(value));
	}

	public bool Contains(RRX_CEL value)
	{
	return(List.Contains(value));
	}

	public void Remove(RRX_CEL value)
	{
	List.Remove(value);
	}

	public void CopyTo(RRX_CEL [] array,  int index)
	{
	List.CopyTo(array, index);
	}

    }
    
}
