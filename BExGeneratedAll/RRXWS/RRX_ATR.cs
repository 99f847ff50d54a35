/*
 * Describes one RRX_ATR row for SAP .NET Connector as fourteen properties, each a get/set pair
 * over a private field. Twelve are strings, including the NUM-typed ones, and two are ints.
 * RfcField metadata places each field in two byte layouts, and XmlElement makes XML serialization
 * write each property as an unqualified element. RRX_ATRTable creates these rows in CreateNewRow
 * and stores them in its list.
 */
namespace dramevel.bi.et.Communication.RRXWS {
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;
    
    
    /// <summary>
    /// Length 172 and Length2 328 are larger than where the last field ends, which is 169 or 326.
    /// Both totals are multiples of four, so any change to the fields means checking the tail as
    /// well as the offsets.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RRX_ATR", Length=172, Length2=328)]
    public class RRX_ATR : SAPStructure {
        
        private string _IOBJNM;
        
        private string _ATTRINM;
        
        private string _ATTRITXT;
        
        private string _POSIT;
        
        private string _HIDDEN;
        
        private string _IOBJPRSNT;
        
        private int _FLAT_POSIT;
        
        private int _FLAT_S_POSIT;
        
        private string _FLAT_S_TYP;
        
        private string _FLAT_S_DIR;
        
        private string _ELTUID;
        
        private string _MA_ACTIVE;
        
        private string _MA_POSIT;
        
        private string _MA_IOBJPRSNT;
        
        [RfcFieldAttribute(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRINM {
            get {
                return this._ATTRINM;
            }
            set {
                this._ATTRINM = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="ATTRITXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRITXT {
            get {
                return this._ATTRITXT;
            }
            set {
                this._ATTRITXT = value;
            }
        }
        
        /// <summary>
        /// POSIT is RFCTYPE_NUM but is stored as a string, with no digit or width check. At 120/240
        /// it follows ATTRITXT, which spans 60/120 from offset 60/120.
        /// </summary>
        [RfcFieldAttribute(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=120, Offset2=240)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string POSIT {
            get {
                return this._POSIT;
            }
            set {
                this._POSIT = value;
            }
        }
        
        /// <summary>
        /// HIDDEN and IOBJPRSNT are single-character CHAR slots, one byte in the first layout and
        /// two in the second. The setter does not limit the string to one character.
        /// </summary>
        [RfcFieldAttribute(AbapName="HIDDEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=124, Offset2=248)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string HIDDEN {
            get {
                return this._HIDDEN;
            }
            set {
                this._HIDDEN = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=125, Offset2=250)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IOBJPRSNT {
            get {
                return this._IOBJPRSNT;
            }
            set {
                this._IOBJPRSNT = value;
            }
        }
        
        /// <summary>
        /// FLAT_POSIT starts at 128 although IOBJPRSNT ends at 126 in the first layout, so a
        /// two-byte gap places this 4-byte int on a multiple of four. In the second layout 252 is
        /// already such a multiple, so no gap appears. Inserting or resizing a field before it
        /// means checking this alignment again.
        /// </summary>
        [RfcFieldAttribute(AbapName="FLAT_POSIT", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=128, Offset2=252)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int FLAT_POSIT {
            get {
                return this._FLAT_POSIT;
            }
            set {
                this._FLAT_POSIT = value;
            }
        }
        
        /// <summary>
        /// FLAT_S_POSIT follows at once, at 132/256, because the int before it already ends on a
        /// four-byte boundary.
        /// </summary>
        [RfcFieldAttribute(AbapName="FLAT_S_POSIT", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=132, Offset2=256)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int FLAT_S_POSIT {
            get {
                return this._FLAT_S_POSIT;
            }
            set {
                this._FLAT_S_POSIT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAT_S_TYP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=136, Offset2=260)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FLAT_S_TYP {
            get {
                return this._FLAT_S_TYP;
            }
            set {
                this._FLAT_S_TYP = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="FLAT_S_DIR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=137, Offset2=262)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FLAT_S_DIR {
            get {
                return this._FLAT_S_DIR;
            }
            set {
                this._FLAT_S_DIR = value;
            }
        }
        
        /// <summary>
        /// ELTUID spans 25 or 50 bytes from 138/264, so MA_ACTIVE begins at 163 in the first layout
        /// and at 314 in the second.
        /// </summary>
        [RfcFieldAttribute(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=138, Offset2=264)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ELTUID {
            get {
                return this._ELTUID;
            }
            set {
                this._ELTUID = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MA_ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=163, Offset2=314)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MA_ACTIVE {
            get {
                return this._MA_ACTIVE;
            }
            set {
                this._MA_ACTIVE = value;
            }
        }
        
        /// <summary>
        /// MA_POSIT is a NUM field kept as a string, like POSIT. Adding its length gives 164+4=168
        /// and 316+8=324, which are MA_IOBJPRSNT's offsets.
        /// </summary>
        [RfcFieldAttribute(AbapName="MA_POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=164, Offset2=316)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MA_POSIT {
            get {
                return this._MA_POSIT;
            }
            set {
                this._MA_POSIT = value;
            }
        }
        
        [RfcFieldAttribute(AbapName="MA_IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=168, Offset2=324)]
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MA_IOBJPRSNT {
            get {
                return this._MA_IOBJPRSNT;
            }
            set {
                this._MA_IOBJPRSNT = value;
            }
        }
    }
}
