/*
 * Typed collection over the connector's SAPTable for RRX_AXIS_DATA rows; every member forwards to
 * the inherited List, adding only a cast or a typed parameter.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    public class RRX_AXIS_DATATable : SAPTable
    {
	public override Type GetElementType()
	{
	return typeof(RRX_AXIS_DATA);
	}

	public override object CreateNewRow()
	{
	return new RRX_AXIS_DATA();
	}

	/// <summary>
	/// The getter casts each element, so an object of another type placed through the untyped List
	/// throws InvalidCastException when read here.
	/// </summary>
	public RRX_AXIS_DATA this[int index]
         {
         get
         {
         return (RRX_AXIS_DATA)List[index];
         }
         set
	 { 
        	List[index] = value;
         }
         }

	public int Add(RRX_AXIS_DATA value)
	{
	return(List.Add(value));
	}

	public void Insert(int index, RRX_AXIS_DATA value)
	{
	List.Insert(index, value);
	}

	public int IndexOf(RRX_AXIS_DATA value)
	{
	return(List.IndexOf(value));
	}

	public bool Contains(RRX_AXIS_DATA value)
	{
	return(List.Contains(value));
	}

	public void Remove(RRX_AXIS_DATA value)
	{
	List.Remove(value);
	}

	public void CopyTo(RRX_AXIS_DATA [] array,  int index)
	{
	List.CopyTo(array, index);
	}

    }
    
}
