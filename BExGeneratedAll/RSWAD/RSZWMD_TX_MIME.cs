/*
 * Provides a typed table whose rows are RSZWMD_X_MIME objects, on top of SAPTable. The two
 * overrides tell the base class the row type and how to make an empty row. The other members
 * forward to List, casting on read.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System;
    using SAP.Connector;
    using System.Collections;
    using System.Xml.Serialization;
    using System.Xml.Schema;
    
    
    [Serializable()]
    public class RSZWMD_TX_MIME : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZWMD_X_MIME);
        }
        
        public override object CreateNewRow() {
            return new RSZWMD_X_MIME();
        }
        
        /// <summary>
        /// Getting an item that is not an RSZWMD_X_MIME throws InvalidCastException from the cast.
        /// </summary>
        public RSZWMD_X_MIME this[int index] {
            get {
                return ((RSZWMD_X_MIME)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSZWMD_X_MIME value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZWMD_X_MIME value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZWMD_X_MIME value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZWMD_X_MIME value) {
            return List.Contains(value);
        }
        
        public void Remove(RSZWMD_X_MIME value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// The target array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RSZWMD_X_MIME[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
