using System;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RRXWS {
    
    
    /// <summary>
    ///RRX_ATRTable.
    ///</summary>
    [System.SerializableAttribute()]
    public class RRX_ATRTable : SAPTable {
        
        /// <summary>
        ///Get the runtime type of one table entry
        ///</summary>
        ///<returns>Runtime type of one table entry</returns>
        public override System.Type GetElementType() {
            // This has to stay the same type that CreateNewRow returns, because the connector
            // fills rows of this type.
            return typeof(RRX_ATR);
        }
        
        /// <summary>
        ///Create one new and empty entry to be added to the table
        ///</summary>
        ///<returns>Empty new entry</returns>
        public override object CreateNewRow() {
            return new RRX_ATR();
        }
        
        /// <summary>
        ///Access a row in the table
        ///</summary>
        public RRX_ATR this[int index] {
            get {
                // This cast fails if a row of another type was put in through the untyped List.
                return ((RRX_ATR)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///Add a row to the table
        ///</summary>
        public int Add(RRX_ATR value) {
            // Returns the index of the new row; duplicates are allowed.
            return this.List.Add(value); 
        }

        /// <summary>
        ///Insert a row to the table
        ///</summary>
        public void Insert(int index, RRX_ATR value) {
            this.List.Insert(index, value); 
        }
        
        /// <summary>
        ///Find a row in the table
        ///</summary>
        public int IndexOf(RRX_ATR value) {
            // Returns -1 if the row is not in the table.
            return this.List.IndexOf(value);
        }

        /// <summary>
        ///Check whether a row is contained in the table
        ///</summary>
        public bool Contains(RRX_ATR value) {
            return this.List.Contains(value);
        }

        /// <summary>
        ///Remove a row from the table
        ///</summary>
        public void Remove(RRX_ATR value) {
            // Removes only the first match and does nothing if the row is not found.
            this.List.Remove(value);
        }

        /// <summary>
        ///Copies the complete table to an array
        ///</summary>
        public void CopyTo(RRX_ATR[] array, int index){
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
