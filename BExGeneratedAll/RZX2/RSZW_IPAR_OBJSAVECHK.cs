/*
 * Lays out the 133-character flat record for a save-check parameter row, with object type, object
 * id, object text, folder id and a one-character IS_NEW field, plus a typed table of those rows
 * for the SAP .NET Connector. Unlike the delete, enqueue and dequeue records, the type comes first
 * and the id is 40 characters wide rather than 30. The table class only casts and forwards to its
 * base list.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// 133 = 2 (OBJTYPE at 0) + 40 (OBJID at 2) + 60 (OBJTEXT at 42) + 30 (FOLDERID at 102) + 1
    /// (IS_NEW at 132). Each offset is the previous offset plus the previous width.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_OBJSAVECHK", Length=133, Length2=266)]
    public class RSZW_IPAR_OBJSAVECHK : SAPStructure {
        
        private string _OBJTYPE;
        
        private string _OBJID;
        
        private string _OBJTEXT;
        
        private string _FOLDERID;
        
        private string _IS_NEW;
        
        [XmlElementAttribute("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=0, Offset2=0)]
        public string OBJTYPE {
            get {
                return this._OBJTYPE;
            }
            set {
                this._OBJTYPE = value;
            }
        }
        
        /// <summary>
        /// Offset 2 follows directly after the two-character type; the double-width offset is 4.
        /// </summary>
        [XmlElementAttribute("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=2, Offset2=4)]
        public string OBJID {
            get {
                return this._OBJID;
            }
            set {
                this._OBJID = value;
            }
        }
        
        [XmlElementAttribute("OBJTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="OBJTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=42, Offset2=84)]
        public string OBJTEXT {
            get {
                return this._OBJTEXT;
            }
            set {
                this._OBJTEXT = value;
            }
        }
        
        [XmlElementAttribute("FOLDERID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FOLDERID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=102, Offset2=204)]
        public string FOLDERID {
            get {
                return this._FOLDERID;
            }
            set {
                this._FOLDERID = value;
            }
        }
        
        /// <summary>
        /// This is the last field, ending exactly at the record length of 133. A field added after
        /// it would need the structure length raised to match.
        /// </summary>
        [XmlElementAttribute("IS_NEW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="IS_NEW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=132, Offset2=264)]
        public string IS_NEW {
            get {
                return this._IS_NEW;
            }
            set {
                this._IS_NEW = value;
            }
        }
    }
    
    [Serializable()]
    public class RSZW_IPAR_OBJSAVECHKTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_OBJSAVECHK);
        }
        
        /// <summary>
        /// Creates the row type that GetElementType reports, so the base table's rows and the
        /// indexer's cast agree.
        /// </summary>
        public override object CreateNewRow() {
            return new RSZW_IPAR_OBJSAVECHK();
        }
        
        public RSZW_IPAR_OBJSAVECHK this[int index] {
            get {
                return (RSZW_IPAR_OBJSAVECHK)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        public int Add(RSZW_IPAR_OBJSAVECHK value) {
            return base.List.Add(value);
        }
        
        public void Insert(int index, RSZW_IPAR_OBJSAVECHK value) {
            base.List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_IPAR_OBJSAVECHK value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_OBJSAVECHK value) {
            return base.List.Contains(value);
        }
        
        public void Remove(RSZW_IPAR_OBJSAVECHK value) {
            base.List.Remove(value);
        }
        
        /// <summary>
        /// Copies the rows into the array from the given position; the array must have room for all
        /// of them from there.
        /// </summary>
        public void CopyTo(RSZW_IPAR_OBJSAVECHK[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
