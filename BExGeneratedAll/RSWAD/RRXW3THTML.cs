/*
 * Provides a typed table whose rows are W3HTML objects, built on the SAPTable base. GetElementType
 * and CreateNewRow tell the base which row class to expect and create, and the remaining members
 * forward to the untyped List, casting on read.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System;
    using SAP.Connector;
    using System.Collections;
    using System.Xml.Schema;
    using System.Xml.Serialization;
    
    
    [Serializable()]
    public class RRXW3THTML : SAPTable {
        
        public override Type GetElementType() {
            return typeof(W3HTML);
        }
        
        public override object CreateNewRow() {
            return new W3HTML();
        }
        
        /// <summary>
        /// A stored item that is not a W3HTML makes this getter throw InvalidCastException.
        /// </summary>
        public W3HTML this[int index] {
            get {
                return ((W3HTML)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(W3HTML value) {
            return List.Add(value);
        }
        
        public void Insert(int index, W3HTML value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(W3HTML value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(W3HTML value) {
            return List.Contains(value);
        }
        
        public void Remove(W3HTML value) {
            List.Remove(value);
        }
        
        public void CopyTo(W3HTML[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
