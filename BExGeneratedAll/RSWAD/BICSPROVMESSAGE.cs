/*
 * Defines a fixed-layout record of one int and eight character fields, and a typed table of such
 * records, for exchange through the SAP .NET Connector. The RfcField attribute on each property
 * pins it to a byte offset and length in two layouts. The XmlElement attribute names the
 * unqualified element that XmlSerializer writes for it. The table class tells its SAPTable base
 * which row type to expect and create, and wraps the untyped List with members that take and
 * return the row type.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml.Serialization;
    using System.Xml;
    using System.Xml.Schema;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// The two layouts must add up. In the first, fields run back to back from CONTEXT_ID at 0 (4
    /// bytes) to TEXT at 228 (220 bytes), ending at 448, which is Length. In the second, every
    /// character field takes twice as many bytes, so TEXT sits at 452 with 440 bytes and ends at
    /// 892, which is Length2. Changing one field's width means shifting every later offset and the
    /// total.
    /// </summary>
    [RfcStructureAttribute(AbapName="BICS_PROV_MESSAGE", Length=448, Length2=892)]
    [Serializable()]
    public class BICS_PROV_MESSAGE : SAPStructure {
        
        private int _CONTEXT_ID;
        
        private string _MSGTY;
        
        private string _MSGID;
        
        private string _MSGNO;
        
        private string _MSGV1;
        
        private string _MSGV2;
        
        private string _MSGV3;
        
        private string _MSGV4;
        
        private string _TEXT;
        
        /// <summary>
        /// The int field keeps 4 bytes in both layouts, which is why the field after it starts at
        /// offset 4 in each.
        /// </summary>
        [XmlElement("CONTEXT_ID", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="CONTEXT_ID", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        public int CONTEXT_ID {
            get {
                return _CONTEXT_ID;
            }
            set {
                _CONTEXT_ID = value;
            }
        }
        
        /// <summary>
        /// MSGTY is the first character field: 1 byte at 4 in the first layout, 2 bytes at 4 in the
        /// second. From here on the two sets of offsets diverge, with MSGID at 5 versus 6.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGTY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        [XmlElement("MSGTY", Form=XmlSchemaForm.Unqualified)]
        public string MSGTY {
            get {
                return _MSGTY;
            }
            set {
                _MSGTY = value;
            }
        }
        
        [XmlElement("MSGID", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        public string MSGID {
            get {
                return _MSGID;
            }
            set {
                _MSGID = value;
            }
        }
        
        /// <summary>
        /// Although typed RFCTYPE_NUM rather than CHAR, MSGNO is held as a string and doubles in
        /// width in the second layout like the character fields: 3 bytes at 25 versus 6 at 46.
        /// </summary>
        [XmlElement("MSGNO", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGNO", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        public string MSGNO {
            get {
                return _MSGNO;
            }
            set {
                _MSGNO = value;
            }
        }
        
        /// <summary>
        /// MSGV1 to MSGV4 are four equal 50-byte slots (100 in the second layout) placed one after
        /// another: 28, 78, 128 and 178, versus 52, 152, 252 and 352.
        /// </summary>
        [RfcFieldAttribute(AbapName="MSGV1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        [XmlElement("MSGV1", Form=XmlSchemaForm.Unqualified)]
        public string MSGV1 {
            get {
                return _MSGV1;
            }
            set {
                _MSGV1 = value;
            }
        }
        
        [XmlElement("MSGV2", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGV2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        public string MSGV2 {
            get {
                return _MSGV2;
            }
            set {
                _MSGV2 = value;
            }
        }
        
        [XmlElement("MSGV3", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGV3", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        public string MSGV3 {
            get {
                return _MSGV3;
            }
            set {
                _MSGV3 = value;
            }
        }
        
        [XmlElement("MSGV4", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="MSGV4", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        public string MSGV4 {
            get {
                return _MSGV4;
            }
            set {
                _MSGV4 = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=220, Length2=440, Offset=228, Offset2=452)]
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
    /// Typed list of BICS_PROV_MESSAGE rows over the SAPTable base. GetElementType reports the row
    /// type, and CreateNewRow gives the base a fresh, empty row object.
    /// </summary>
    [Serializable()]
    public class BICS_PROV_T_MESSAGE : SAPTable {
        
        public override Type GetElementType() {
            return typeof(BICS_PROV_MESSAGE);
        }
        
        public override object CreateNewRow() {
            return new BICS_PROV_MESSAGE();
        }
        
        /// <summary>
        /// Reads cast the stored object to BICS_PROV_MESSAGE, so an item of another type placed in
        /// List through untyped access makes the getter throw InvalidCastException.
        /// </summary>
        public BICS_PROV_MESSAGE this[int index] {
            get {
                return ((BICS_PROV_MESSAGE)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the position the row was stored at, as reported by List.Add.
        /// </summary>
        public int Add(BICS_PROV_MESSAGE value) {
            return List.Add(value);
        }
        
        public void Insert(int index, BICS_PROV_MESSAGE value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(BICS_PROV_MESSAGE value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(BICS_PROV_MESSAGE value) {
            return List.Contains(value);
        }
        
        public void Remove(BICS_PROV_MESSAGE value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies the rows into array starting at index. Under the ICollection contract the array
        /// needs room for every row from index on, or the call throws.
        /// </summary>
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
