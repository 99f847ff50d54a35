/*
 * Typed collection of RSZX_CHAVLKEYTEXT rows on SAP.Connector.SAPTable; it wraps the inherited
 * List and adds only casts.
 */
namespace dramevel.bi.et.Communication.RZX0{
    
    
    [System.SerializableAttribute()]
    public class RSZX_CHAVLKEYTEXTTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            // Paired with CreateNewRow: one names the row class and the other builds an empty
            // instance of it.
            return typeof(RSZX_CHAVLKEYTEXT);
        }
        
        public override object CreateNewRow() {
            return new RSZX_CHAVLKEYTEXT();
        }
        
        public RSZX_CHAVLKEYTEXT this[int index] {
            get {
                // The cast relies on every entry in List being an RSZX_CHAVLKEYTEXT; the typed Add
                // and Insert keep that true for rows added through them.
                return ((RSZX_CHAVLKEYTEXT)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_CHAVLKEYTEXT value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RSZX_CHAVLKEYTEXT value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_CHAVLKEYTEXT value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RSZX_CHAVLKEYTEXT value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RSZX_CHAVLKEYTEXT value) {
            this.List.Remove(value);
        }
        
        /// <summary>
        /// Goes through ICollection.CopyTo; the array needs room for every row from index onward,
        /// in list order.
        /// </summary>
        public void CopyTo(RSZX_CHAVLKEYTEXT[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
