/*
 * Declares a message row and a typed table of such rows for the SAP .NET Connector.
 * BICS_PROV_MESSAGE ties each of its nine properties to a fixed byte slot of the ABAP structure
 * through RfcField offsets and lengths, and to an unqualified XML element for XmlSerializer.
 * BICS_PROV_T_MESSAGE wraps the inherited list so callers can add, find and read rows without
 * casting. The properties only store and return values, with no checks or trimming.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System;
    using System.Collections.Generic;
    
    
    /// <summary>
    /// Two byte layouts are declared: 556 bytes with one byte per character and 1108 with two. Both
    /// totals follow from the last field: TEXT starts at 228 and is 328 long (228+328=556), and in
    /// the second layout it starts at 452 and is 656 long (452+656=1108).
    /// </summary>
    [RfcStructure(AbapName="BICS_PROV_MESSAGE", Length=556, Length2=1108)]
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
        /// The integer is the only field with the same 4 bytes in both layouts, so each later
        /// Offset2 is 4 plus twice its first-layout offset beyond 4; for MSGID that gives
        /// 4+2*(5-4)=6.
        /// </summary>
        [RfcField(AbapName="CONTEXT_ID", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        [XmlElementAttribute("CONTEXT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int CONTEXT_ID {
            get {
                return this._CONTEXT_ID;
            }
            set {
                this._CONTEXT_ID = value;
            }
        }
        
        [RfcField(AbapName="MSGTY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=4, Offset2=4)]
        [XmlElementAttribute("MSGTY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGTY {
            get {
                return this._MSGTY;
            }
            set {
                this._MSGTY = value;
            }
        }
        
        [RfcField(AbapName="MSGID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=5, Offset2=6)]
        [XmlElementAttribute("MSGID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGID {
            get {
                return this._MSGID;
            }
            set {
                this._MSGID = value;
            }
        }
        
        /// <summary>
        /// The field is declared RFCTYPE_NUM of length 3 but typed as string, so the message number
        /// is carried as digit text rather than an int. It starts at 25 because MSGID fills offsets
        /// 5 to 24.
        /// </summary>
        [RfcField(AbapName="MSGNO", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=25, Offset2=46)]
        [XmlElementAttribute("MSGNO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGNO {
            get {
                return this._MSGNO;
            }
            set {
                this._MSGNO = value;
            }
        }
        
        /// <summary>
        /// The four 50-character variables sit back to back at 28, 78, 128 and 178, or at 52, 152,
        /// 252 and 352 in the doubled layout.
        /// </summary>
        [RfcField(AbapName="MSGV1", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=28, Offset2=52)]
        [XmlElementAttribute("MSGV1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV1 {
            get {
                return this._MSGV1;
            }
            set {
                this._MSGV1 = value;
            }
        }
        
        [RfcField(AbapName="MSGV2", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=78, Offset2=152)]
        [XmlElementAttribute("MSGV2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV2 {
            get {
                return this._MSGV2;
            }
            set {
                this._MSGV2 = value;
            }
        }
        
        [RfcField(AbapName="MSGV3", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=128, Offset2=252)]
        [XmlElementAttribute("MSGV3", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV3 {
            get {
                return this._MSGV3;
            }
            set {
                this._MSGV3 = value;
            }
        }
        
        [RfcField(AbapName="MSGV4", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=50, Length2=100, Offset=178, Offset2=352)]
        [XmlElementAttribute("MSGV4", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MSGV4 {
            get {
                return this._MSGV4;
            }
            set {
                this._MSGV4 = value;
            }
        }
        
        /// <summary>
        /// TEXT ends exactly at the structure length in both layouts, so any field added after it
        /// would also require raising Length and Length2 on the class.
        /// </summary>
        [RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=328, Length2=656, Offset=228, Offset2=452)]
        [XmlElementAttribute("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
    }
    
    /// <summary>
    /// Typed collection of BICS_PROV_MESSAGE rows; every member forwards to base.List.
    /// </summary>
    [Serializable()]
    public class BICS_PROV_T_MESSAGE : SAPTable {
        
        /// <summary>
        /// Both overrides name the same row class, and they must change together with the indexer
        /// cast if the row type changes.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(BICS_PROV_MESSAGE);
        }
        
        public override System.Object CreateNewRow() {
            return new BICS_PROV_MESSAGE();
        }
        
        /// <summary>
        /// The getter casts the stored object, so an element of another type placed in base.List by
        /// other means throws InvalidCastException here, while a null element comes back as null.
        /// </summary>
        public BICS_PROV_MESSAGE this[System.Int32 index] {
            get {
                return ((BICS_PROV_MESSAGE)(base.List[index]));
            }
            set {
                base.List[index] = value;
            }
        }
        
        public System.Int32 Add(BICS_PROV_MESSAGE value) {
            return base.List.Add(value);
        }
        
        public void Insert(System.Int32 index, BICS_PROV_MESSAGE value) {
            base.List.Insert(index, value);
        }
        
        /// <summary>
        /// Returns -1 when the row is not found; matching uses the list's equality test.
        /// </summary>
        public System.Int32 IndexOf(BICS_PROV_MESSAGE value) {
            return base.List.IndexOf(value);
        }
        
        public System.Boolean Contains(BICS_PROV_MESSAGE value) {
            return base.List.Contains(value);
        }
        
        public void Remove(BICS_PROV_MESSAGE value) {
            base.List.Remove(value);
        }
        
        public void CopyTo(BICS_PROV_MESSAGE[] array, System.Int32 index) {
            base.List.CopyTo(array, index);
        }
    }
}
