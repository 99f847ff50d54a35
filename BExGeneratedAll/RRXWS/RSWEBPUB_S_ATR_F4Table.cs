/*
 * Keeps a list of RSWEBPUB_S_ATR_F4 rows for the SAP connector by wrapping the base table's
 * untyped List in typed accessors. It holds the same row type as RSWEBPUB_T_ATR_F4. GetElementType
 * and CreateNewRow tell the SAPTable base which row class to use, and every other member passes
 * straight through to List.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSWEBPUB_S_ATR_F4Table : SAPTable {
    /// <summary>
    /// Must name the same class that CreateNewRow builds and that the indexer casts to, or reading
    /// rows throws InvalidCastException.
    /// </summary>
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4);
    }
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4();
    }
    public dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    /// <summary>
    /// Returns the position that List.Add reports for the new row.
    /// </summary>
    public int Add(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4 value){
      return List.Add(value);
    }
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
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
