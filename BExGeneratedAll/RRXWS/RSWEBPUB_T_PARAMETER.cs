/*
 * Typed table of RSWEBPUB_S_PARAMETER rows, with the same row type and members as
 * RSWEBPUB_S_PARAMETERTable. GetElementType and CreateNewRow describe the row to the SAPTable
 * base, and the rest wrap List with typed signatures.
 */
using System;
using System.Collections;
using System.Xml.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RRXWS {
  [Serializable()]
  public class RSWEBPUB_T_PARAMETER : SAPTable {
    /// <summary>
    /// Keep this in step with CreateNewRow and the indexer cast; a mismatch shows up as
    /// InvalidCastException when rows are read.
    /// </summary>
    public override System.Type GetElementType() {
      return typeof(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER);
    }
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
    /// <summary>
    /// Returns the new row's position as reported by List.Add.
    /// </summary>
    public int Add(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      return List.Add(value);
    }
    public void Insert(int index, dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      List.Insert(index, value);
    }
    public int IndexOf(dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER value){
      return List.IndexOf(value);
    }
    /// <summary>
    /// Looks the row up with List's own equality test.
    /// </summary>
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
