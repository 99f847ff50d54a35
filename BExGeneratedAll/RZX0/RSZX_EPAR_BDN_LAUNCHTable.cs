/*
 * Typed collection of RSZX_EPAR_BDN_LAUNCH rows on SAP.Connector.SAPTable; every member forwards
 * to the inherited List.
 */
namespace dramevel.bi.et.Communication.RZX0{
    
    
    [System.SerializableAttribute()]
    public class RSZX_EPAR_BDN_LAUNCHTable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// This override and CreateNewRow give the base table the row class and a blank instance of
        /// it.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZX_EPAR_BDN_LAUNCH);
        }
        
        public override object CreateNewRow() {
            return new RSZX_EPAR_BDN_LAUNCH();
        }
        
        public RSZX_EPAR_BDN_LAUNCH this[int index] {
            get {
                // The cast throws if the entry at index is not an RSZX_EPAR_BDN_LAUNCH; an index
                // out of range fails inside List.
                return ((RSZX_EPAR_BDN_LAUNCH)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_EPAR_BDN_LAUNCH value) {
            return this.List.Add(value);
        }
        
        /// <summary>
        /// Index may run from zero up to the current count; inserting at the count appends.
        /// </summary>
        public void Insert(int index, RSZX_EPAR_BDN_LAUNCH value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_EPAR_BDN_LAUNCH value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RSZX_EPAR_BDN_LAUNCH value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RSZX_EPAR_BDN_LAUNCH value) {
            this.List.Remove(value);
        }
        
        /// <summary>
        /// Copies through ICollection.CopyTo, so the array needs space for all rows starting at
        /// index.
        /// </summary>
        public void CopyTo(RSZX_EPAR_BDN_LAUNCH[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
