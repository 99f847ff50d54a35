/*
 * Typed list of RSWEBPUB_S_PARAMETER rows over the SAPTable base, holding the same row type as
 * RSWEBPUB_T_PARAMETER. The two overrides give the base the row class and a fresh empty row. The
 * typed accessors each forward to the untyped List, casting back to the row type on the way out.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSWEBPUB_S_PARAMETERTable : SAPTable {
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER);
    }
    /// <summary>
    /// Returns a new RSWEBPUB_S_PARAMETER whose strings are null and whose INDEX is 0.
    /// </summary>
    public override object CreateNewRow() {
      return new dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER();
    }
    public dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER this[int index] {
      get {
        return ((dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER)(List[index]));
      }
      set {
        List[index] = value;
      }
    }
    public int Add(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      return List.Add(value);
    }
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      List.Insert(index, value);
    }
    /// <summary>
    /// Gives -1 when the row is absent, as the IList contract requires.
    /// </summary>
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      return List.IndexOf(value);
    }
    public bool Contains(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      return List.Contains(value);
    }
    public void Remove(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      List.Remove(value);
    }
    public void CopyTo(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER[] array, int index){
      ((ICollection)(List)).CopyTo(array, index);
    }
  }
}
