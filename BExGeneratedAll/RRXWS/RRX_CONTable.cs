/*
 * Typed SAPTable collection for RRX_CON rows; GetElementType and CreateNewRow name and build the
 * row type, and the other members forward to the inherited List with a typed parameter or a cast.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    public class RRX_CONTable : SAPTable
    {
	public override Type GetElementType()
	{
	return typeof(RRX_CON);
	}

	public override object CreateNewRow()
	{
	return new RRX_CON();
	}

	/// <summary>
	/// Reading an element that is not an RRX_CON throws InvalidCastException from the cast in the
	/// getter.
	/// </summary>
	public RRX_CON this[int index]
         {
         get
         {
         return (RRX_CON)List[index];
         }
         set
	 { 
        	List[index] = value;
         }
         }

	public int Add(RRX_CON value)
	{
	return(List.Add(value));
	}

	public void Insert(int index, RRX_CON value)
	{
	List.Insert(index, value);
	}

	public int IndexOf(RRX_CON value)
	{
	return(List.IndexOf(value));
	}

	public bool Contains(RRX_CON value)
	{
	return(List.Contains(value));
	}

	public void Remove(RRX_CON value)
	{
	List.Remove(value);
	}

	public void CopyTo(RRX_CON [] array,  int index)
	{
	List.CopyTo(array, index);
	}

    }
    
}
