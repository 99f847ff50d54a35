using System;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS {
    
    
    /// <summary>
    ///RRX_AXIS_CHARSTable.
    ///</summary>
    [System.SerializableAttribute()]
    public class RRX_AXIS_CHARSTable : SAPTable {
        
        /// <summary>
        ///Get the runtime type of one table entry
        ///</summary>
        ///<returns>Runtime type of one table entry</returns>
        public override System.Type GetElementType() {
            // Must match the type that CreateNewRow returns.
            return typeof(RRX_AXIS_CHARS);
        }
        
        /// <summary>
        ///Create one new and empty entry to be added to the table
        ///</summary>
        ///<returns>Empty new entry</returns>
        public override object CreateNewRow() {
            // A new row has all fields null until they are set.
            return new RRX_AXIS_CHARS();
        }
        
        /// <summary>
        ///Access a row in the table
        ///</summary>
        public RRX_AXIS_CHARS this[int index] {
            get {
                // The cast throws if a row of another type was stored through List.
                return ((RRX_AXIS_CHARS)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///Add a row to the table
        ///</summary>
        public int Add(RRX_AXIS_CHARS value) {
            // Returns the new row's index; duplicates are allowed.
            return this.List.Add(value); 
        }

        /// <summary>
        ///Insert a row to the table
        ///</summary>
        public void Insert(int index, RRX_AXIS_CHARS value) {
            this.List.Insert(index, value); 
        }
        
        /// <summary>
        ///Find a row in the table
        ///</summary>
        public int IndexOf(RRX_AXIS_CHARS value) {
            // Returns -1 when the row is absent.
            return this.List.IndexOf(value);
        }

        /// <summary>
        ///Check whether a row is contained in the table
        ///</summary>
        public bool Contains(RRX_AXIS_CHARS value) {
            return this.List.Contains(value);
        }

        /// <summary>
        ///Remove a row from the table
        ///</summary>
        public void Remove(RRX_AXIS_CHARS value) {
            // Removes the first match only and does nothing if the row is not present.
            this.List.Remove(value);
        }

        /// <summary>
        ///Copies the complete table to an array
        ///</summary>
        public void CopyTo(RRX_AXIS_CHARS[] array, int index){
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
