/*
 * Holds the 33-character flat record for an enqueue parameter row (object id, two-character object
 * type and one-character mode) with a typed table of those rows for the SAP .NET Connector. The
 * table keeps its rows in its base list. Its typed members only cast and forward, and add no
 * checks of their own.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// 33 = 30 (OBJID at 0) + 2 (OBJTYPE at 30) + 1 (ENQUEUE_MODE at 32). Length2 and Offset2
    /// double each figure, so 32 becomes 64.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_OBJENQUEUE", Length=33, Length2=66)]
    public class RSZW_IPAR_OBJENQUEUE : SAPStructure {
        
        private string _OBJID;
        
        private string _OBJTYPE;
        
        private string _ENQUEUE_MODE;
        
        [XmlElementAttribute("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string OBJID {
            get {
                return this._OBJID;
            }
            set {
                this._OBJID = value;
            }
        }
        
        [XmlElementAttribute("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=30, Offset2=60)]
        public string OBJTYPE {
            get {
                return this._OBJTYPE;
            }
            set {
                this._OBJTYPE = value;
            }
        }
        
        /// <summary>
        /// The mode sits at offset 32 here, while the dequeue record puts its mode at 34 because
        /// its type field is two characters wider.
        /// </summary>
        [XmlElementAttribute("ENQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="ENQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
        public string ENQUEUE_MODE {
            get {
                return this._ENQUEUE_MODE;
            }
            set {
                this._ENQUEUE_MODE = value;
            }
        }
    }
    
    [Serializable()]
    public class RSZW_IPAR_OBJENQUEUETable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_OBJENQUEUE);
        }
        
        /// <summary>
        /// Supplies a new row with every field null, for the base table to fill.
        /// </summary>
        public override object CreateNewRow() {
            return new RSZW_IPAR_OBJENQUEUE();
        }
        
        public RSZW_IPAR_OBJENQUEUE this[int index] {
            get {
                return (RSZW_IPAR_OBJENQUEUE)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the index the new row took in the underlying list.
        /// </summary>
        public int Add(RSZW_IPAR_OBJENQUEUE value) {
            return base.List.Add(value);
        }
        
        public void Insert(int index, RSZW_IPAR_OBJENQUEUE value) {
            base.List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_IPAR_OBJENQUEUE value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_OBJENQUEUE value) {
            return base.List.Contains(value);
        }
        
        /// <summary>
        /// Removes only the first row equal to the given one, and does nothing if none matches.
        /// </summary>
        public void Remove(RSZW_IPAR_OBJENQUEUE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_OBJENQUEUE[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
