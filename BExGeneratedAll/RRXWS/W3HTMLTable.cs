/*
 * Typed table of W3HTML rows, each carrying one LINE. The overrides give SAPTable the row class
 * and blank rows, and the other members forward to List, with a cast on read.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class W3HTMLTable : SAPTable {
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.W3HTML);
    }
    /// <summary>
    /// A new row's LINE is null until set.
    /// </summary>
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.W3HTML();
    }
    public dramevel.bi.et.Communication.RRXWS.W3HTML this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.W3HTML)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    /// <summary>
    /// Returns the index that List.Add reports for the appended row.
    /// </summary>
    public int Add(dramevel.bi.et.Communication.RRXWS.W3HTML value){
      return List.Add(value);
    }
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.W3HTML value){
      List.Insert(index, value);
    }
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.W3HTML value){
      return List.IndexOf(value);
    }
    /// <summary>
    /// Checks membership with List's own equality test.
    /// </summary>
    public bool Contains(dramevel.bi.et.Communication.RRXWS.W3HTML value){
      return List.Contains(value);
    }
    public void Remove(dramevel.bi.et.Communication.RRXWS.W3HTML value){
      List.Remove(value);
    }
    /// <summary>
    /// The target array must have room for Count rows from index.
    /// </summary>
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.W3HTML[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
