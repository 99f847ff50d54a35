/*
 * Typed collection of RSZ_PUBL_MIME_EXPORT rows on top of SAPTable. The two overrides report the
 * row class and make blank rows for the base. The remaining members cast or forward to the
 * inherited List without adding checks of their own.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSZ_PUBL_MIME_EXPORTTable : SAPTable {
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT);
    }
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT();
    }
    /// <summary>
    /// The getter's cast fails with InvalidCastException if List holds some other type at that
    /// index.
    /// </summary>
    public dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    public int Add(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT value){
      return List.Add(value);
    }
    /// <summary>
    /// Valid indexes run from 0 to Count, where Count appends.
    /// </summary>
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT value){
      List.Insert(index, value);
    }
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT value){
      return List.IndexOf(value);
    }
    public bool Contains(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT value){
      return List.Contains(value);
    }
    /// <summary>
    /// Removes the first match found by List's equality test.
    /// </summary>
    public void Remove(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT value){
      List.Remove(value);
    }
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORT[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
