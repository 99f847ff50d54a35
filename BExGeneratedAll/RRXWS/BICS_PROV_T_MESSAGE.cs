using System;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS {
    
    
    /// <summary>
    ///BICS_PROV_T_MESSAGE.
    ///</summary>
    [System.SerializableAttribute()]
    public class BICS_PROV_T_MESSAGE : SAPTable {
        
        /// <summary>
        ///Get the runtime type of one table entry
        ///</summary>
        ///<returns>Runtime type of one table entry</returns>
        public override System.Type GetElementType() {
            // The connector builds rows from this type, so it has to match the type created in
            // CreateNewRow.
            return typeof(BICS_PROV_MESSAGE);
        }
        
        /// <summary>
        ///Create one new and empty entry to be added to the table
        ///</summary>
        ///<returns>Empty new entry</returns>
        public override object CreateNewRow() {
            // A new row has no field values set; each string field stays null until a value is
            // assigned or received.
            return new BICS_PROV_MESSAGE();
        }
        
        /// <summary>
        ///Access a row in the table
        ///</summary>
        public BICS_PROV_MESSAGE this[int index] {
            get {
                // The cast throws InvalidCastException if a row of another type was stored through
                // the untyped List.
                return ((BICS_PROV_MESSAGE)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///Add a row to the table
        ///</summary>
        public int Add(BICS_PROV_MESSAGE value) {
            // Returns the index of the new row; the same row can be added more than once.
            return this.List.Add(value); 
        }

        /// <summary>
        ///Insert a row to the table
        ///</summary>
        public void Insert(int index, BICS_PROV_MESSAGE value) {
            this.List.Insert(index, value); 
        }
        
        /// <summary>
        ///Find a row in the table
        ///</summary>
        public int IndexOf(BICS_PROV_MESSAGE value) {
            // Looks up the row by equality on the object and returns -1 if it is not in the table.
            return this.List.IndexOf(value);
        }

        /// <summary>
        ///Check whether a row is contained in the table
        ///</summary>
        public bool Contains(BICS_PROV_MESSAGE value) {
            return this.List.Contains(value);
        }

        /// <summary>
        ///Remove a row from the table
        ///</summary>
        public void Remove(BICS_PROV_MESSAGE value) {
            // Removes only the first match and does nothing if the row is not found.
            this.List.Remove(value);
        }

        /// <summary>
        ///Copies the complete table to an array
        ///</summary>
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index){
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
