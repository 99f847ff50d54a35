/*
 * Typed row collection for RSZX_ATTRINM over SAP.Connector.SAPTable, so table parameters of that
 * structure can be read and filled without casts by the caller.
 */
namespace dramevel.bi.et.Communication.RZX0{
    
    
    [System.SerializableAttribute()]
    public class RSZX_ATTRINMTable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// Reports RSZX_ATTRINM as the row type; CreateNewRow below supplies an empty row of that
        /// type.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZX_ATTRINM);
        }
        
        public override object CreateNewRow() {
            return new RSZX_ATTRINM();
        }
        
        public RSZX_ATTRINM this[int index] {
            get {
                // An index outside zero to count minus one fails inside List; a stored entry of
                // another type fails the cast.
                return ((RSZX_ATTRINM)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the index that IList.Add reports for the new row. Insert, IndexOf, Contains and
        /// Remove pass straight to List and add no checks, and IndexOf and Contains keep List's own
        /// comparison.
        /// </summary>
        public int Add(RSZX_ATTRINM value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RSZX_ATTRINM value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_ATTRINM value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RSZX_ATTRINM value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RSZX_ATTRINM value) {
            this.List.Remove(value);
        }
        
        public void CopyTo(RSZX_ATTRINM[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
