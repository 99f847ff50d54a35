/*
 * List of RSZ_PUBL_MIME_VERSION rows for the SAPTable base, built the same way as the other table
 * classes here. Two overrides name and create the row type, and the rest are typed pass-throughs
 * to List.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSZ_PUBL_MIME_VERSIONTable : SAPTable {
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION);
    }
    /// <summary>
    /// A new row starts with VERSION null.
    /// </summary>
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION();
    }
    /// <summary>
    /// Reads cast back from object; writes store the value as given.
    /// </summary>
    public dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    public int Add(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION value){
      return List.Add(value);
    }
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION value){
      List.Insert(index, value);
    }
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION value){
      return List.IndexOf(value);
    }
    public bool Contains(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION value){
      return List.Contains(value);
    }
    public void Remove(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION value){
      List.Remove(value);
    }
    /// <summary>
    /// Copies into a typed array from index onward; ICollection.CopyTo throws if the array is too
    /// short for Count rows.
    /// </summary>
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSION[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
