/*
 * Typed list of RSZX_ATTRIBUTE rows for an RFC table parameter, built on SAP.Connector.SAPTable;
 * every member forwards to the inherited List with RSZX_ATTRIBUTE in place of object.
 */
namespace dramevel.bi.et.Communication.RZX0{
    
    
    [System.SerializableAttribute()]
    public class RSZX_ATTRIBUTETable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// These two overrides tell the base table which row class it holds and give it a new blank
        /// row of that class.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSZX_ATTRIBUTE);
        }
        
        public override object CreateNewRow() {
            return new RSZX_ATTRIBUTE();
        }
        
        public RSZX_ATTRIBUTE this[int index] {
            get {
                // The cast throws InvalidCastException if List holds an entry of another type at
                // this index.
                return ((RSZX_ATTRIBUTE)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_ATTRIBUTE value) {
            return this.List.Add(value);
        }
        
        public void Insert(int index, RSZX_ATTRIBUTE value) {
            this.List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_ATTRIBUTE value) {
            return this.List.IndexOf(value);
        }
        
        public bool Contains(RSZX_ATTRIBUTE value) {
            return this.List.Contains(value);
        }
        
        public void Remove(RSZX_ATTRIBUTE value) {
            this.List.Remove(value);
        }
        
        public void CopyTo(RSZX_ATTRIBUTE[] array, int index) {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
