/*
 * Maps the raw 4096-byte structure TBL4096 and a typed table of its rows. The table overrides
 * GetElementType and CreateNewRow so the SAPTable base can find and build its row type, and its
 * other members wrap the untyped base List with TBL4096-typed signatures.
 */
using SAP.Connector;
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RSWAD {
    #pragma warning disable
    
    /// <summary>
    ///Structure TBL4096. 
    ///</summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="TBL4096", Length=4096, Length2=4096)]
    [System.Serializable()]
    public class TBL4096 : SAPStructure {
        /// <summary>
        /// Both lengths are 4096 because RAW data keeps its byte size under Unicode.
        /// </summary>
        private byte[] _LINE;
        
        /// <summary>
        ///ABAP type "RAW". 
        ///<para>SAP Data type: RAW, SAP Length: 4096 (0x1000)(4096 bytes) </para></summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="LINE", RfcType=RFCTYPE.RFCTYPE_BYTE, Length=4096, Length2=4096, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public byte[] LINE {
            get {
                return _LINE;
            }
            set {
                _LINE = value;
            }
        }
    }
    
    /// <summary>
    ///Table of structure "TBL4096". 
    ///</summary>
    [System.Serializable()]
    public class TBL4096Table : SAPTable {
        public override System.Type GetElementType() {
            return typeof(TBL4096);
        }
        
        public override object CreateNewRow() {
            return new TBL4096();
        }
        
        /// <summary>
        /// The getter casts the stored object, so anything other than a TBL4096 in List throws
        /// InvalidCastException here.
        /// </summary>
        public TBL4096 this[int index] {
            get {
                return ((TBL4096)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the position at which List placed the new row.
        /// </summary>
        public int Add(TBL4096 value) {
            return List.Add(value);
        }
        
        public void Insert(int index, TBL4096 value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(TBL4096 value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(TBL4096 value) {
            return List.Contains(value);
        }
        
        public void Remove(TBL4096 value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Goes through ICollection.CopyTo, so the array needs room for every row starting at
        /// index.
        /// </summary>
        public void CopyTo(TBL4096[] array, int index) {
            ((System.Collections.ICollection)this.List).CopyTo(array, index);
        }
    }
}
