/*
 * Defines a 200-character flat record holding a single FOLDER character field, plus a typed table
 * of such records, for the SAP .NET Connector. The table class gives the connector the row type
 * and a row factory, and otherwise forwards each typed call to its base list.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System;
    using System.Xml.Serialization;
    using System.Collections;
    using SAP.Connector;
    
    
    /// <summary>
    /// The record is exactly this one field: 200 characters at offset 0, or 400 and 0 in the
    /// double-width figures.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_IPAR_STYLESH", Length=200, Length2=400)]
    public class RSZW_IPAR_STYLESH : SAPStructure {
        
        private string _FOLDER;
        
        [XmlElementAttribute("FOLDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="FOLDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=200, Length2=400, Offset=0, Offset2=0)]
        public string FOLDER {
            get {
                return this._FOLDER;
            }
            set {
                this._FOLDER = value;
            }
        }
    }
    
    [Serializable()]
    public class RSZW_IPAR_STYLESHTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_IPAR_STYLESH);
        }
        
        public override object CreateNewRow() {
            return new RSZW_IPAR_STYLESH();
        }
        
        /// <summary>
        /// The getter casts back to the row type, so only records of this class should be stored
        /// through the base list.
        /// </summary>
        public RSZW_IPAR_STYLESH this[int index] {
            get {
                return (RSZW_IPAR_STYLESH)(base.List[index]);
            }
            set {
                base.List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the new row's index.
        /// </summary>
        public int Add(RSZW_IPAR_STYLESH value) {
            return base.List.Add(value);
        }
        
        public void Insert(int index, RSZW_IPAR_STYLESH value) {
            base.List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_IPAR_STYLESH value) {
            return base.List.IndexOf(value);
        }
        
        public bool Contains(RSZW_IPAR_STYLESH value) {
            return base.List.Contains(value);
        }
        
        public void Remove(RSZW_IPAR_STYLESH value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(RSZW_IPAR_STYLESH[] array, int index) {
            ((ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
