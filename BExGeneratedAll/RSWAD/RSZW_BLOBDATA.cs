/*
 * Defines a record whose only field, LINE, is a 255-byte binary slot, and a typed table of such
 * records built on SAPTable.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml.Serialization;
    using System.Xml;
    using System.Xml.Schema;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// Unlike the character structures, Length and Length2 are equal here, because the RFCTYPE_BYTE
    /// field keeps its width of 255 in both layouts.
    /// </summary>
    [RfcStructureAttribute(AbapName="RSZW_BLOBDATA", Length=255, Length2=255)]
    [Serializable()]
    public class RSZW_BLOBDATA : SAPStructure {
        
        private byte[] _LINE;
        
        /// <summary>
        /// The property holds whatever array is assigned, with no check of its length against the
        /// 255 bytes declared in the attribute. XmlSerializer writes a byte array as base64 text
        /// inside the LINE element.
        /// </summary>
        [RfcFieldAttribute(AbapName="LINE", RfcType=RFCTYPE.RFCTYPE_BYTE, Length=255, Length2=255, Offset=0, Offset2=0)]
        [XmlElement("LINE", Form=XmlSchemaForm.Unqualified)]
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
    /// Typed list of RSZW_BLOBDATA rows that forwards to List and casts items on read.
    /// </summary>
    [Serializable()]
    public class RSZW_T_BLOBDATA : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_BLOBDATA);
        }
        
        public override object CreateNewRow() {
            return new RSZW_BLOBDATA();
        }
        
        public RSZW_BLOBDATA this[int index] {
            get {
                return ((RSZW_BLOBDATA)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSZW_BLOBDATA value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZW_BLOBDATA value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_BLOBDATA value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZW_BLOBDATA value) {
            return List.Contains(value);
        }
        
        public void Remove(RSZW_BLOBDATA value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// The target array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RSZW_BLOBDATA[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
