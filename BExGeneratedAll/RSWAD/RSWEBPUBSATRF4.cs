/*
 * Defines a two-field character record and its typed table for the SAP .NET Connector. Each
 * property's RfcField attribute fixes its place in two byte layouts, and its XmlElement attribute
 * gives the unqualified element name used by XmlSerializer.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml;
    using System.Xml.Schema;
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// CHAVL fills bytes 0 to 59 and TEXT bytes 60 to 119, for a total of 120. The second layout
    /// doubles both, with CHAVL at 0 and TEXT at 120, for a total of 240. If a width changes, these
    /// totals must still match where the last field ends.
    /// </summary>
    [RfcStructureAttribute(AbapName="RSWEBPUB_S_ATR_F4", Length=120, Length2=240)]
    [Serializable()]
    public class RSWEBPUB_S_ATR_F4 : SAPStructure {
        
        private string _CHAVL;
        
        private string _TEXT;
        
        [XmlElement("CHAVL", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        public string CHAVL {
            get {
                return _CHAVL;
            }
            set {
                _CHAVL = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
        [XmlElement("TEXT", Form=XmlSchemaForm.Unqualified)]
        public string TEXT {
            get {
                return _TEXT;
            }
            set {
                _TEXT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RSWEBPUB_S_ATR_F4 rows. Every member forwards to List, and the indexer casts
    /// each item back to the row type.
    /// </summary>
    [Serializable()]
    public class RSWEBPUB_T_ATR_F4 : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSWEBPUB_S_ATR_F4);
        }
        
        public override object CreateNewRow() {
            return new RSWEBPUB_S_ATR_F4();
        }
        
        public RSWEBPUB_S_ATR_F4 this[int index] {
            get {
                return ((RSWEBPUB_S_ATR_F4)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSWEBPUB_S_ATR_F4 value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSWEBPUB_S_ATR_F4 value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSWEBPUB_S_ATR_F4 value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSWEBPUB_S_ATR_F4 value) {
            return List.Contains(value);
        }
        
        public void Remove(RSWEBPUB_S_ATR_F4 value) {
            List.Remove(value);
        }
        
        public void CopyTo(RSWEBPUB_S_ATR_F4[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
