/*
 * Defines two related records and a typed table for each, for exchange through the SAP .NET
 * Connector. RSZW_X_TEXT carries TXTTYPE, LANG2, REPORTNAME and TXTKEY, followed by a 255-byte
 * ENTRY and an int LENGTH. RSZW_X_TEXTRESOURCE holds only the first four of those fields, at the
 * very same offsets. The RfcField attributes give each field's position in two byte layouts, and
 * the XmlElement attributes give its unqualified element name. Each table class reports its row
 * type to the SAPTable base and wraps List with typed, casting members.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    using System.Xml.Serialization;
    using System.Xml;
    using System.Xml.Schema;
    using SAP.Connector;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// Layout trace: 3 + 2 + 40 + 8 = 53 bytes of leading character fields, then ENTRY's 255 bytes
    /// up to 308, then LENGTH's 4 bytes up to 312. In the second layout the leading part doubles to
    /// 106 and ENTRY to 510, reaching 616 and then 620.
    /// </summary>
    [RfcStructureAttribute(AbapName="RSZW_X_TEXT", Length=312, Length2=620)]
    [Serializable()]
    public class RSZW_X_TEXT : SAPStructure {
        
        private string _TXTTYPE;
        
        private string _LANG2;
        
        private string _REPORTNAME;
        
        private string _TXTKEY;
        
        private string _ENTRY;
        
        private int _LENGTH;
        
        /// <summary>
        /// TXTTYPE through TXTKEY match RSZW_X_TEXTRESOURCE field for field in offset and width.
        /// Editing one structure without the other makes that shared prefix differ.
        /// </summary>
        [RfcFieldAttribute(AbapName="TXTTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=0, Offset2=0)]
        [XmlElement("TXTTYPE", Form=XmlSchemaForm.Unqualified)]
        public string TXTTYPE {
            get {
                return _TXTTYPE;
            }
            set {
                _TXTTYPE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="LANG2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=3, Offset2=6)]
        [XmlElement("LANG2", Form=XmlSchemaForm.Unqualified)]
        public string LANG2 {
            get {
                return _LANG2;
            }
            set {
                _LANG2 = value;
            }
        }
        
        [XmlElement("REPORTNAME", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="REPORTNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=5, Offset2=10)]
        public string REPORTNAME {
            get {
                return _REPORTNAME;
            }
            set {
                _REPORTNAME = value;
            }
        }
        
        [XmlElement("TXTKEY", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TXTKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=45, Offset2=90)]
        public string TXTKEY {
            get {
                return _TXTKEY;
            }
            set {
                _TXTKEY = value;
            }
        }
        
        /// <summary>
        /// ENTRY is the widest field: 255 bytes at 53, or 510 at 106 in the second layout.
        /// </summary>
        [RfcFieldAttribute(AbapName="ENTRY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=53, Offset2=106)]
        [XmlElement("ENTRY", Form=XmlSchemaForm.Unqualified)]
        public string ENTRY {
            get {
                return _ENTRY;
            }
            set {
                _ENTRY = value;
            }
        }
        
        /// <summary>
        /// LENGTH is an int of 4 bytes in both layouts, placed right after ENTRY. Nothing in these
        /// accessors links its value to ENTRY.
        /// </summary>
        [RfcFieldAttribute(AbapName="LENGTH", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=308, Offset2=616)]
        [XmlElement("LENGTH", Form=XmlSchemaForm.Unqualified)]
        public int LENGTH {
            get {
                return _LENGTH;
            }
            set {
                _LENGTH = value;
            }
        }
    }
    
    /// <summary>
    /// Covers only the first 53 bytes (106 in the second layout) of RSZW_X_TEXT, ending where ENTRY
    /// would begin there.
    /// </summary>
    [RfcStructureAttribute(AbapName="RSZW_X_TEXTRESOURCE", Length=53, Length2=106)]
    [Serializable()]
    public class RSZW_X_TEXTRESOURCE : SAPStructure {
        
        private string _TXTTYPE;
        
        private string _LANG2;
        
        private string _REPORTNAME;
        
        private string _TXTKEY;
        
        [RfcFieldAttribute(AbapName="TXTTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=0, Offset2=0)]
        [XmlElement("TXTTYPE", Form=XmlSchemaForm.Unqualified)]
        public string TXTTYPE {
            get {
                return _TXTTYPE;
            }
            set {
                _TXTTYPE = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="LANG2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=3, Offset2=6)]
        [XmlElement("LANG2", Form=XmlSchemaForm.Unqualified)]
        public string LANG2 {
            get {
                return _LANG2;
            }
            set {
                _LANG2 = value;
            }
        }
        
        [XmlElement("REPORTNAME", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="REPORTNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=5, Offset2=10)]
        public string REPORTNAME {
            get {
                return _REPORTNAME;
            }
            set {
                _REPORTNAME = value;
            }
        }
        
        [XmlElement("TXTKEY", Form=XmlSchemaForm.Unqualified)]
        [RfcFieldAttribute(AbapName="TXTKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=45, Offset2=90)]
        public string TXTKEY {
            get {
                return _TXTKEY;
            }
            set {
                _TXTKEY = value;
            }
        }
    }
    
    /// <summary>
    /// Typed list of RSZW_X_TEXTRESOURCE rows. CreateNewRow gives the base a new empty row, and
    /// reads cast back to the row type.
    /// </summary>
    [Serializable()]
    public class RSZW_X_TEXTRESOURCETable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_X_TEXTRESOURCE);
        }
        
        public override object CreateNewRow() {
            return new RSZW_X_TEXTRESOURCE();
        }
        
        public RSZW_X_TEXTRESOURCE this[int index] {
            get {
                return ((RSZW_X_TEXTRESOURCE)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSZW_X_TEXTRESOURCE value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZW_X_TEXTRESOURCE value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_X_TEXTRESOURCE value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZW_X_TEXTRESOURCE value) {
            return List.Contains(value);
        }
        
        public void Remove(RSZW_X_TEXTRESOURCE value) {
            List.Remove(value);
        }
        
        public void CopyTo(RSZW_X_TEXTRESOURCE[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
    
    /// <summary>
    /// Same typed-list pattern for full RSZW_X_TEXT rows. The two row classes do not derive from
    /// each other, so an RSZW_X_TEXTRESOURCE stored here would fail the cast in the indexer.
    /// </summary>
    [Serializable()]
    public class RSZW_X_TEXTTable : SAPTable {
        
        public override Type GetElementType() {
            return typeof(RSZW_X_TEXT);
        }
        
        public override object CreateNewRow() {
            return new RSZW_X_TEXT();
        }
        
        public RSZW_X_TEXT this[int index] {
            get {
                return ((RSZW_X_TEXT)(List[index]));
            }
            set {
                List[index] = value;
            }
        }
        
        public int Add(RSZW_X_TEXT value) {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZW_X_TEXT value) {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZW_X_TEXT value) {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZW_X_TEXT value) {
            return List.Contains(value);
        }
        
        public void Remove(RSZW_X_TEXT value) {
            List.Remove(value);
        }
        
        /// <summary>
        /// The target array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RSZW_X_TEXT[] array, int index) {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
}
