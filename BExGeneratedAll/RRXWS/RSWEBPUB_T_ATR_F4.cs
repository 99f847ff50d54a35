/*
 * Same typed row list as RSWEBPUB_S_ATR_F4Table, holding RSWEBPUB_S_ATR_F4 rows under a second
 * class name. Each method hands its argument straight to the base's List.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSWEBPUB_T_ATR_F4 : SAPTable {
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4);
    }
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4();
    }
    /// <summary>
    /// The getter casts the stored object back to RSWEBPUB_S_ATR_F4. List rejects an index outside
    /// 0 to Count - 1.
    /// </summary>
    public dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    public int Add(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      return List.Add(value);
    }
    /// <summary>
    /// The index may equal Count to append; rows after it shift up by one.
    /// </summary>
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      List.Insert(index, value);
    }
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      return List.IndexOf(value);
    }
    public bool Contains(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      return List.Contains(value);
    }
    public void Remove(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      List.Remove(value);
    }
    /// <summary>
    /// The array needs room for Count rows starting at index.
    /// </summary>
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
