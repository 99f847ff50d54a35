/*
 * Defines a record that pairs a 30-byte PARAMETER and a 250-byte VALUE with an int INDEX, plus a
 * typed table of such records, for the SAP .NET Connector. The attributes on each property pin it
 * to a byte offset and length in two layouts and name its XML element. The table class forwards to
 * the untyped List with casts.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml.Serialization;
    using System.Xml;
    using System.Xml.Schema;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// Totals trace as 30 + 250 + 4 = 284, and with the character widths doubled, 60 + 500 + 4 =
    /// 564.
    /// </summary>
    [RfcStructureAttribute(AbapName="RSWEBPUB_S_PARAMETER", Length=284, Length2=564)]
    [Serializable()]
    public class RSWEBPUB_S_PARAMETER : SAPStructure {
        
        private string _PARAMETER;
        
        private string _VALUE;
        
        private int _INDEX;
        
        [RfcFieldAttribute(AbapName="PARAMETER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("PARAMETER", Form=XmlSchemaForm.Unqualified)]
        public string PARAMETER {
            get {
                return _PARAMETER;
            }
            set {
                _PARAMETER = value;
            }
        }
        
        [XmlElement("VALUE", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=250, Length2=500, Offset=30, Offset2=60)]
        public string VALUE {
            get {
                return _VALUE;
            }
            set {
                _VALUE = value;
            }
        }
        
        /// <summary>
        /// INDEX keeps 4 bytes in both layouts, so its offset is just the end of VALUE: 30 + 250 =
        /// 280, or 60 + 500 = 560.
        /// </summary>
        [RfcFieldAttribute(AbapName="INDEX", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=280, Offset2=560)]
        [XmlElement("INDEX", Form=XmlSchemaForm.Unqualified)]
        public int INDEX {
            get {
                return _INDEX;
            }
            set {
                _INDEX = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RSWEBPUB_S_PARAMETER rows. CreateNewRow supplies a new empty row, and the
    /// indexer casts items back to the row type.
    /// </summary>
    [Serializable()]
    public class RSWEBPUB_T_PARAMETER : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSWEBPUB_S_PARAMETER);
        }
        
        public override object CreateNewRow() {
            return new RSWEBPUB_S_PARAMETER();
        }
        
        public RSWEBPUB_S_PARAMETER this[int index] {
            get {
                return ((RSWEBPUB_S_PARAMETER)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSWEBPUB_S_PARAMETER value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSWEBPUB_S_PARAMETER value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSWEBPUB_S_PARAMETER value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSWEBPUB_S_PARAMETER value) {
            return List.Contains(value);
        }
        
        public void Remove(RSWEBPUB_S_PARAMETER value) {
            List.Remove(value);
        }
        
        public void CopyTo(RSWEBPUB_S_PARAMETER[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
