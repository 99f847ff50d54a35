/*
 * Typed SAPTable collection for RRX_AXIS_INFO rows; GetElementType and CreateNewRow tell base code
 * which row type to expect and build, while the other members forward to the inherited List.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    public class RRX_AXIS_INFOTable : SAPTable
    {
	public override Type GetElementType()
	{
	return typeof(RRX_AXIS_INFO);
	}

	public override object CreateNewRow()
	{
	return new RRX_AXIS_INFO();
	}

	public RRX_AXIS_INFO this[int index]
         {
         get
         {
         return (RRX_AXIS_INFO)List[index];
         }
         set
	 { 
        	List[index] = value;
         }
         }

	/// <summary>
	/// Add returns the position the new row received in the inherited List, and callers can pass
	/// that position to the indexer.
	/// </summary>
	public int Add(RRX_AXIS_INFO value)
	{
	return(List.Add(value));
	}

	public void Insert(int index, RRX_AXIS_INFO value)
	{
	List.Insert(index, value);
	}

	public int IndexOf(RRX_AXIS_INFO value)
	{
	return(List.IndexOf(value));
	}

	public bool Contains(RRX_AXIS_INFO value)
	{
	return(List.Contains(value));
	}

	public void Remove(RRX_AXIS_INFO value)
	{
	List.Remove(value);
	}

	public void CopyTo(RRX_AXIS_INFO [] array,  int index)
	{
	List.CopyTo(array, index);
	}

    }
    
}
