/*
 * Holds the 35-character flat record for a dequeue parameter row (object id, object type and a
 * one-character mode) and a typed table of those rows for the SAP .NET Connector. The layout comes
 * only from the attributes. Each field starts where the previous one ends, so the record length
 * equals the sum of the widths.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// 35 = 30 (OBJID at 0) + 4 (OBJTYPE at 30) + 1 (DEQUEUE_MODE at 34). Changing any width means
    /// shifting every later offset and the total.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_OBJDEQUEUE", Length=35, Length2=70)]
    public class RSZW_IPAR_OBJDEQUEUE : SAPStructure {
        
        private string _OBJID;
        
        private string _OBJTYPE;
        
        private string _DEQUEUE_MODE;
        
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
        
        /// <summary>
        /// OBJTYPE here is four characters wide, unlike the two-character OBJTYPE in the delete and
        /// enqueue records, so a value copied from this row into those rows must fit two
        /// characters.
        /// </summary>
        [XmlElementAttribute("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=30, Offset2=60)]
        public string OBJTYPE {
            get {
                return this._OBJTYPE;
            }
            set {
                this._OBJTYPE = value;
            }
        }
        
        [XmlElementAttribute("DEQUEUE_MODE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="DEQUEUE_MODE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=34, Offset2=68)]
        public string DEQUEUE_MODE {
            get {
                return this._DEQUEUE_MODE;
            }
            set {
                this._DEQUEUE_MODE = value;
            }
        }
    }
    
    [Serializable()]
    public class RSZW_IPAR_OBJDEQUEUETable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_OBJDEQUEUE);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_OBJDEQUEUE();
        }
        
        /// <summary>
        /// The getter casts each stored item back to the row type, so any other object placed in
        /// the underlying list fails on read with an invalid cast.
        /// </summary>
        public RSZW_IPAR_OBJDEQUEUE this[int index] {
            get {
                return (RSZW_IPAR_OBJDEQUEUE)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        public int Add(RSZW_IPAR_OBJDEQUEUE value) {
            return base.List.Add(value);
        }
        
        public void Insert(int index, RSZW_IPAR_OBJDEQUEUE value) {
            base.List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_IPAR_OBJDEQUEUE value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_OBJDEQUEUE value) {
            return base.List.Contains(value);
        }
        
        public void Remove(RSZW_IPAR_OBJDEQUEUE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_OBJDEQUEUE[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
