/*
 * Declares a three-field character record and its typed table for the SAP .NET Connector, in the
 * same pattern as the other RSWAD types. RfcField attributes pin each property to an offset and
 * length in two byte layouts, and XmlElement attributes name its unqualified XML element. The
 * table wraps List, casting items to the row type when they are read.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml;
    using System.Xml.Schema;
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// Fields sit back to back: DOMAIN is 30 bytes at 0, CHAVL 60 at 30 and TEXT 60 at 90,
    /// totalling 150. In the second layout each width doubles (60, 120 and 120 at 0, 60 and 180),
    /// totalling 300.
    /// </summary>
    [RfcStructureAttribute(AbapName="RRXW1_FIXVAL", Length=150, Length2=300)]
    [Serializable()]
    public class RRXW1_FIXVAL : SAPStructure {
        
        private string _DOMAIN;
        
        private string _CHAVL;
        
        private string _TEXT;
        
        [RfcFieldAttribute(AbapName="DOMAIN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("DOMAIN", Form=XmlSchemaForm.Unqualified)]
        public string DOMAIN {
            get {
                return _DOMAIN;
            }
            set {
                _DOMAIN = value;
            }
        }
        
        [XmlElement("CHAVL", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CHAVL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
        public string CHAVL {
            get {
                return _CHAVL;
            }
            set {
                _CHAVL = value;
            }
        }
        
        [XmlElement("TEXT", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=90, Offset2=180)]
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
    /// Typed list of RRXW1_FIXVAL rows. CreateNewRow hands the base a new empty row, and the
    /// indexer casts stored items back to RRXW1_FIXVAL.
    /// </summary>
    [Serializable()]
    public class RRXW1_FIXVALTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RRXW1_FIXVAL);
        }
        
        public override object CreateNewRow() {
            return new RRXW1_FIXVAL();
        }
        
        public RRXW1_FIXVAL this[int index] {
            get {
                return ((RRXW1_FIXVAL)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RRXW1_FIXVAL value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RRXW1_FIXVAL value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRXW1_FIXVAL value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRXW1_FIXVAL value) {
            return List.Contains(value);
        }
        
        public void Remove(RRXW1_FIXVAL value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// The target array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RRXW1_FIXVAL[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
