/*
 * Describes a 32-character flat record with two character fields, an object id and an object type,
 * for exchange over the SAP .NET Connector, plus a typed table of such records. The connector
 * places each field by its declared offset and length. The table class gives its base the row type
 * and a row factory, so the base can build and fill rows itself.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// The record length 32 is the sum of the field widths: 30 for OBJID plus 2 for OBJTYPE.
    /// Length2 and each Offset2 are exactly double their single-width values throughout.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_OBJDELETE", Length=32, Length2=64)]
    public class RSZW_IPAR_OBJDELETE : SAPStructure {
        
        private string _OBJID;
        
        private string _OBJTYPE;
        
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
    }
    
    [Serializable()]
    public class RSZW_IPAR_OBJDELETETable : SAPTable {
        
        /// <summary>
        /// Reports the row type so the base table can handle rows generically; it must match the
        /// type CreateNewRow builds and the type the indexer casts to.
        /// </summary>
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_OBJDELETE);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_OBJDELETE();
        }
        
        public RSZW_IPAR_OBJDELETE this[int index] {
            get {
                return (RSZW_IPAR_OBJDELETE)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        public int Add(RSZW_IPAR_OBJDELETE value) {
            return base.List.Add(value);
        }
        
        public void Insert(int index, RSZW_IPAR_OBJDELETE value) {
            base.List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_IPAR_OBJDELETE value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_OBJDELETE value) {
            return base.List.Contains(value);
        }
        
        public void Remove(RSZW_IPAR_OBJDELETE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_OBJDELETE[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
