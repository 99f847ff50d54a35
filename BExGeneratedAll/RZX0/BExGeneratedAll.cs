using System;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    /// SAP Function Module Structure RSZ_X_COBPRO.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName = "RSZ_X_COBPRO", Length = 364, Length2 = 728)]
    public class RSZ_X_COBPRO : SAP.Connector.SAPStructure
    {
        /// <summary>
        /// Each backing field holds the value for one ABAP field, and each property below declares
        /// that field's position in the RFC buffer. The order of the fields here does not matter to
        /// the layout, because the Offset values in the attributes place each value.
        /// </summary>
        private string _INFOCUBE;
        private string _DIMENSION;
        private string _IOBJNM;
        private string _IOBJTP;
        private string _DECIMALS;
        private string _CHABASNM;
        private string _CMPSTA;
        private string _CHACONST;
        private string _CHAPRSNT;
        private string _CHANAV;
        private string _CHASEL;
        private string _NOVALFL;
        private string _ATTRIBFL;
        private string _TXTSH;
        private string _TXTLG;
        private string _HIETABFL;
        private string _HIEVERFL;
        private string _HIENMTFL;
        private string _SIDMONFL;
        private string _VAREXIST;
        private string _AGGRGEN;
        private string _AGGREXC;
        private string _AGGRCHA;
        private string _KYFTP;
        private string _INTTP;
        private string _TXTSHFL;
        private string _TXTMDFL;
        private string _TXTLGFL;
        private string _GISTP;
        private string _GISATTRINM;
        private string _LOWERCASE;
        private string _F4DEFAULT;
        private string _F4QUERYEXEC;
        private string _KYFDECIM;
        private string _KYFPRSNT;
        private string _IS_CHABAS;
        private string _ACCESS;
        private string _HIETIMEDEP;
        private string _HIESTRTIMEDEP;
        
        /// <summary>
        /// Fields are laid out back to back with no gaps. Offset is the start of a field in
        /// single-byte characters, and Offset2 is the start in two-byte characters. Each Offset2
        /// and Length2 is exactly twice Offset and Length: INFOCUBE takes 0..30, or 0..60 with two
        /// bytes per character. If you change a Length, shift every later Offset and Offset2 and
        /// update the structure Length and Length2 to match.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "INFOCUBE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
        [System.Xml.Serialization.XmlElementAttribute("INFOCUBE")]
        public string INFOCUBE
        {
            get
            {
                return this._INFOCUBE;
            }
            set
            {
                this._INFOCUBE = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "DIMENSION", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 30, Offset2 = 60)]
        [System.Xml.Serialization.XmlElementAttribute("DIMENSION")]
        public string DIMENSION
        {
            get
            {
                return this._DIMENSION;
            }
            set
            {
                this._DIMENSION = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "IOBJNM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 60, Offset2 = 120)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        public string IOBJNM
        {
            get
            {
                return this._IOBJNM;
            }
            set
            {
                this._IOBJNM = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "IOBJTP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 90, Offset2 = 180)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJTP")]
        public string IOBJTP
        {
            get
            {
                return this._IOBJTP;
            }
            set
            {
                this._IOBJTP = value;
            }
        }
        
        /// <summary>
        /// DECIMALS is an RFC NUM field, so it is held as a string of digits. It is not a number
        /// type. At Length 6 it spans offsets 93..99, which ends where CHABASNM begins. Keep any
        /// leading zeros if you parse it.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "DECIMALS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length = 6, Length2 = 12, Offset = 93, Offset2 = 186)]
        [System.Xml.Serialization.XmlElementAttribute("DECIMALS")]
        public string DECIMALS
        {
            get
            {
                return this._DECIMALS;
            }
            set
            {
                this._DECIMALS = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHABASNM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 99, Offset2 = 198)]
        [System.Xml.Serialization.XmlElementAttribute("CHABASNM")]
        public string CHABASNM
        {
            get
            {
                return this._CHABASNM;
            }
            set
            {
                this._CHABASNM = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CMPSTA", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 129, Offset2 = 258)]
        [System.Xml.Serialization.XmlElementAttribute("CMPSTA")]
        public string CMPSTA
        {
            get
            {
                return this._CMPSTA;
            }
            set
            {
                this._CMPSTA = value;
            }
        }
        
        /// <summary>
        /// CHACONST is 60 characters wide and spans 130..190. That is why CHAPRSNT begins at 190,
        /// even though the fields just before CHACONST are only one character wide.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHACONST", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 130, Offset2 = 260)]
        [System.Xml.Serialization.XmlElementAttribute("CHACONST")]
        public string CHACONST
        {
            get
            {
                return this._CHACONST;
            }
            set
            {
                this._CHACONST = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHAPRSNT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 190, Offset2 = 380)]
        [System.Xml.Serialization.XmlElementAttribute("CHAPRSNT")]
        public string CHAPRSNT
        {
            get
            {
                return this._CHAPRSNT;
            }
            set
            {
                this._CHAPRSNT = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHANAV", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 191, Offset2 = 382)]
        [System.Xml.Serialization.XmlElementAttribute("CHANAV")]
        public string CHANAV
        {
            get
            {
                return this._CHANAV;
            }
            set
            {
                this._CHANAV = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHASEL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 192, Offset2 = 384)]
        [System.Xml.Serialization.XmlElementAttribute("CHASEL")]
        public string CHASEL
        {
            get
            {
                return this._CHASEL;
            }
            set
            {
                this._CHASEL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "NOVALFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 193, Offset2 = 386)]
        [System.Xml.Serialization.XmlElementAttribute("NOVALFL")]
        public string NOVALFL
        {
            get
            {
                return this._NOVALFL;
            }
            set
            {
                this._NOVALFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "ATTRIBFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 194, Offset2 = 388)]
        [System.Xml.Serialization.XmlElementAttribute("ATTRIBFL")]
        public string ATTRIBFL
        {
            get
            {
                return this._ATTRIBFL;
            }
            set
            {
                this._ATTRIBFL = value;
            }
        }
        
        /// <summary>
        /// TXTSH (20 characters, 195..215) and TXTLG (60 characters, 215..275) are the only wide
        /// text fields in the middle of the structure. Together they account for the jump from
        /// offset 195 to the flag fields that start at 275.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "TXTSH", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 20, Length2 = 40, Offset = 195, Offset2 = 390)]
        [System.Xml.Serialization.XmlElementAttribute("TXTSH")]
        public string TXTSH
        {
            get
            {
                return this._TXTSH;
            }
            set
            {
                this._TXTSH = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TXTLG", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 215, Offset2 = 430)]
        [System.Xml.Serialization.XmlElementAttribute("TXTLG")]
        public string TXTLG
        {
            get
            {
                return this._TXTLG;
            }
            set
            {
                this._TXTLG = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "HIETABFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 275, Offset2 = 550)]
        [System.Xml.Serialization.XmlElementAttribute("HIETABFL")]
        public string HIETABFL
        {
            get
            {
                return this._HIETABFL;
            }
            set
            {
                this._HIETABFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "HIEVERFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 276, Offset2 = 552)]
        [System.Xml.Serialization.XmlElementAttribute("HIEVERFL")]
        public string HIEVERFL
        {
            get
            {
                return this._HIEVERFL;
            }
            set
            {
                this._HIEVERFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "HIENMTFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 277, Offset2 = 554)]
        [System.Xml.Serialization.XmlElementAttribute("HIENMTFL")]
        public string HIENMTFL
        {
            get
            {
                return this._HIENMTFL;
            }
            set
            {
                this._HIENMTFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "SIDMONFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 278, Offset2 = 556)]
        [System.Xml.Serialization.XmlElementAttribute("SIDMONFL")]
        public string SIDMONFL
        {
            get
            {
                return this._SIDMONFL;
            }
            set
            {
                this._SIDMONFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "VAREXIST", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 279, Offset2 = 558)]
        [System.Xml.Serialization.XmlElementAttribute("VAREXIST")]
        public string VAREXIST
        {
            get
            {
                return this._VAREXIST;
            }
            set
            {
                this._VAREXIST = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "AGGRGEN", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 280, Offset2 = 560)]
        [System.Xml.Serialization.XmlElementAttribute("AGGRGEN")]
        public string AGGRGEN
        {
            get
            {
                return this._AGGRGEN;
            }
            set
            {
                this._AGGRGEN = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "AGGREXC", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 283, Offset2 = 566)]
        [System.Xml.Serialization.XmlElementAttribute("AGGREXC")]
        public string AGGREXC
        {
            get
            {
                return this._AGGREXC;
            }
            set
            {
                this._AGGREXC = value;
            }
        }
        
        /// <summary>
        /// AGGRCHA is 30 characters wide and spans 286..316. KYFTP then takes 316..319 and INTTP
        /// takes 319.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "AGGRCHA", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 286, Offset2 = 572)]
        [System.Xml.Serialization.XmlElementAttribute("AGGRCHA")]
        public string AGGRCHA
        {
            get
            {
                return this._AGGRCHA;
            }
            set
            {
                this._AGGRCHA = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "KYFTP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 316, Offset2 = 632)]
        [System.Xml.Serialization.XmlElementAttribute("KYFTP")]
        public string KYFTP
        {
            get
            {
                return this._KYFTP;
            }
            set
            {
                this._KYFTP = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "INTTP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 319, Offset2 = 638)]
        [System.Xml.Serialization.XmlElementAttribute("INTTP")]
        public string INTTP
        {
            get
            {
                return this._INTTP;
            }
            set
            {
                this._INTTP = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TXTSHFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 320, Offset2 = 640)]
        [System.Xml.Serialization.XmlElementAttribute("TXTSHFL")]
        public string TXTSHFL
        {
            get
            {
                return this._TXTSHFL;
            }
            set
            {
                this._TXTSHFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TXTMDFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 321, Offset2 = 642)]
        [System.Xml.Serialization.XmlElementAttribute("TXTMDFL")]
        public string TXTMDFL
        {
            get
            {
                return this._TXTMDFL;
            }
            set
            {
                this._TXTMDFL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TXTLGFL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 322, Offset2 = 644)]
        [System.Xml.Serialization.XmlElementAttribute("TXTLGFL")]
        public string TXTLGFL
        {
            get
            {
                return this._TXTLGFL;
            }
            set
            {
                this._TXTLGFL = value;
            }
        }
        
        /// <summary>
        /// GISTP is a one-digit NUM field kept as a string. GISATTRINM after it is 30 characters
        /// wide, which moves LOWERCASE to 354.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "GISTP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 323, Offset2 = 646)]
        [System.Xml.Serialization.XmlElementAttribute("GISTP")]
        public string GISTP
        {
            get
            {
                return this._GISTP;
            }
            set
            {
                this._GISTP = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "GISATTRINM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 324, Offset2 = 648)]
        [System.Xml.Serialization.XmlElementAttribute("GISATTRINM")]
        public string GISATTRINM
        {
            get
            {
                return this._GISATTRINM;
            }
            set
            {
                this._GISATTRINM = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "LOWERCASE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 354, Offset2 = 708)]
        [System.Xml.Serialization.XmlElementAttribute("LOWERCASE")]
        public string LOWERCASE
        {
            get
            {
                return this._LOWERCASE;
            }
            set
            {
                this._LOWERCASE = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "F4DEFAULT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 355, Offset2 = 710)]
        [System.Xml.Serialization.XmlElementAttribute("F4DEFAULT")]
        public string F4DEFAULT
        {
            get
            {
                return this._F4DEFAULT;
            }
            set
            {
                this._F4DEFAULT = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "F4QUERYEXEC", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 356, Offset2 = 712)]
        [System.Xml.Serialization.XmlElementAttribute("F4QUERYEXEC")]
        public string F4QUERYEXEC
        {
            get
            {
                return this._F4QUERYEXEC;
            }
            set
            {
                this._F4QUERYEXEC = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "KYFDECIM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 357, Offset2 = 714)]
        [System.Xml.Serialization.XmlElementAttribute("KYFDECIM")]
        public string KYFDECIM
        {
            get
            {
                return this._KYFDECIM;
            }
            set
            {
                this._KYFDECIM = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "KYFPRSNT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 358, Offset2 = 716)]
        [System.Xml.Serialization.XmlElementAttribute("KYFPRSNT")]
        public string KYFPRSNT
        {
            get
            {
                return this._KYFPRSNT;
            }
            set
            {
                this._KYFPRSNT = value;
            }
        }
        
        /// <summary>
        /// The XML element name is "IS_--5fCHABAS" rather than "IS_CHABAS", with "--5f" written in
        /// place of the underscore. XML written by this class uses that spelling, so a reader
        /// expecting "IS_CHABAS" will not match it. Keep the attribute string as it is unless every
        /// consumer of the XML is changed too.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "IS_CHABAS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 359, Offset2 = 718)]
        [System.Xml.Serialization.XmlElementAttribute("IS_--5fCHABAS")]
        public string IS_CHABAS
        {
            get
            {
                return this._IS_CHABAS;
            }
            set
            {
                this._IS_CHABAS = value;
            }
        }
        
        /// <summary>
        /// ACCESS is a two-digit NUM string at 360..362. The names HIETIMEDEP and HIESTRTIMEDEP
        /// follow at 362 and 363.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "ACCESS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 360, Offset2 = 720)]
        [System.Xml.Serialization.XmlElementAttribute("ACCESS")]
        public string ACCESS
        {
            get
            {
                return this._ACCESS;
            }
            set
            {
                this._ACCESS = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "HIETIMEDEP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 362, Offset2 = 724)]
        [System.Xml.Serialization.XmlElementAttribute("HIETIMEDEP")]
        public string HIETIMEDEP
        {
            get
            {
                return this._HIETIMEDEP;
            }
            set
            {
                this._HIETIMEDEP = value;
            }
        }
        
        /// <summary>
        /// This is the last field: offset 363 plus length 1 gives the structure Length of 364, and
        /// 726 plus 2 gives Length2 of 728. Any field added after this one must also raise both
        /// lengths on the RfcStructureAttribute.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "HIESTRTIMEDEP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 363, Offset2 = 726)]
        [System.Xml.Serialization.XmlElementAttribute("HIESTRTIMEDEP")]
        public string HIESTRTIMEDEP
        {
            get
            {
                return this._HIESTRTIMEDEP;
            }
            set
            {
                this._HIESTRTIMEDEP = value;
            }
        }
    }
    
    /// <summary>
    /// SAP Table RSZ_X_COBPROTable.
    /// </summary>
    [System.Serializable()]
    public class RSZ_X_COBPROTable : SAP.Connector.SAPTable
    {
        /// <summary>
        /// The connector calls this to learn which row type the table holds. It must name the same
        /// class that CreateNewRow builds.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSZ_X_COBPRO);
        }
        
        /// <summary>
        /// This returns a fresh, empty row each time. All of its fields are null until they are
        /// filled in.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSZ_X_COBPRO();
        }
        
        /// <summary>
        /// Return the typed element of the collection that is located at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index of the element to return.
        /// </param>
        /// <value>
        /// The typed element at the specified position in the collection.
        /// </value>
        public RSZ_X_COBPRO this[int index]
        {
            // The cast throws InvalidCastException if the underlying list holds an object of
            // another type. An index outside 0..Count-1 throws ArgumentOutOfRangeException.
            get
            {
                return (RSZ_X_COBPRO)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///  Adds an object to the end of the System.Collections.ArrayList. 
        /// </summary>
        /// <param name="value">
        /// The RSZ_X_COBPRO to be added to the end of the ArrayList. 
        /// </param>
        /// <returns>
        /// The ArrayList index at which the value has been added. 
        /// </returns>
        public int Add(RSZ_X_COBPRO value)
        {
            // The element is stored as given, and a null or duplicate element is accepted like any
            // other.
            return this.List.Add(value);
        }
        
        /// <summary>
        /// Inserts an element into the ArrayList at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index at which the new element should be inserted.
        /// </param>
        /// <param name="value">
        /// The element to insert.
        /// </param>
        public  void Insert(
            int index, 
            RSZ_X_COBPRO value)
        {
            // The index may equal Count, which appends the element. A larger index, or a negative
            // one, throws.
            this.List.Insert(index, value);
        }

        /// <summary>
        /// The index of the item in the array, if exists; otherwise -1
        /// </summary>
        public  int IndexOf(RSZ_X_COBPRO value)
        {
            // The match uses the element's Equals.
            return this.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines whether an element is in the Array.
        /// </summary>
        /// <param name="value">
        /// The value to locate in the Array.
        /// </param>
        /// <returns>
        /// true if value is found in the Array;
        /// otherwise, false.
        /// </returns>
        public  bool Contains(RSZ_X_COBPRO value)
        {
            // The match uses the same Equals as IndexOf.
            return this.List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first occurrence of a specific object from the System.Collections.ArrayList.
        /// </summary>
        /// <param name="value">
        /// The System.Object to remove from the System.Collections.ArrayList. The value can be null.
        /// </param>
        public void Remove(RSZ_X_COBPRO value)
        {
            // Nothing happens if the element is not found.
            this.List.Remove(value);
        }
                
        /// <summary>
        /// Copies the entire SAPTable to a one-dimensional RSZ_X_COBPRO array, starting at the
        /// specified index of the target array.
        /// </summary>
        /// <param name="array">
        /// The one-dimensional Array that is the destination.
        /// </param>
        /// <param name="index">
        /// Zero-based index in array at which copying begins.
        /// </param>
        /// <remarks>
        /// SAPTable.CopyTo requires that the number of elements in the 
        /// source SAPTable not be greater than the available space from index to the end 
        /// of the destination array.
        /// </remarks>
        public void CopyTo(RSZ_X_COBPRO[] array, int index)
        {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// SAP Function Module Structure RSZ_X_COMPDIR.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName = "RSZ_X_COMPDIR", Length = 169, Length2 = 338)]
    public class RSZ_X_COMPDIR : SAP.Connector.SAPStructure
    {
        private string _COMPUID;
        private string _COMPID;
        private string _VERSION;
        private string _OBJSTAT;
        private string _CONTREL;
        private string _OWNER;
        private string _CONTTIMESTMP;
        private string _COMPDIM;
        private string _TSTPNM;
        private string _TSTPDAT;
        private string _TSTPTIM;
        private string _TIMESTMP;
        private string _NOT_CHANGED;
        private string _CHANGED_WITH;
        private string _CREATEDDAT;
        private string _CREATEDTIM;
        private string _ACCESS;
        
        /// <summary>
        /// The COMPDIR fields are packed in order from offset 0 to 169. COMPUID is 25 characters
        /// wide and COMPID is 30, so VERSION begins at 55.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "COMPUID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
        [System.Xml.Serialization.XmlElementAttribute("COMPUID")]
        public string COMPUID
        {
            get
            {
                return this._COMPUID;
            }
            set
            {
                this._COMPUID = value;
            }
        }
        
        /// <summary>
        /// COMPID spans 25..55, or 50..110 in two-byte characters.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "COMPID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 25, Offset2 = 50)]
        [System.Xml.Serialization.XmlElementAttribute("COMPID")]
        public string COMPID
        {
            get
            {
                return this._COMPID;
            }
            set
            {
                this._COMPID = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "VERSION", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 55, Offset2 = 110)]
        [System.Xml.Serialization.XmlElementAttribute("VERSION")]
        public string VERSION
        {
            get
            {
                return this._VERSION;
            }
            set
            {
                this._VERSION = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "OBJSTAT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 65, Offset2 = 130)]
        [System.Xml.Serialization.XmlElementAttribute("OBJSTAT")]
        public string OBJSTAT
        {
            get
            {
                return this._OBJSTAT;
            }
            set
            {
                this._OBJSTAT = value;
            }
        }
        
        /// <summary>
        /// CONTREL is six characters wide and spans 68..74. OWNER follows at 74..86.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "CONTREL", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 6, Length2 = 12, Offset = 68, Offset2 = 136)]
        [System.Xml.Serialization.XmlElementAttribute("CONTREL")]
        public string CONTREL
        {
            get
            {
                return this._CONTREL;
            }
            set
            {
                this._CONTREL = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "OWNER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 74, Offset2 = 148)]
        [System.Xml.Serialization.XmlElementAttribute("OWNER")]
        public string OWNER
        {
            get
            {
                return this._OWNER;
            }
            set
            {
                this._OWNER = value;
            }
        }
        
        /// <summary>
        /// CONTTIMESTMP is held as 19 characters of text, not as a date type. Parsing it is left to
        /// the caller.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "CONTTIMESTMP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 19, Length2 = 38, Offset = 86, Offset2 = 172)]
        [System.Xml.Serialization.XmlElementAttribute("CONTTIMESTMP")]
        public string CONTTIMESTMP
        {
            get
            {
                return this._CONTTIMESTMP;
            }
            set
            {
                this._CONTTIMESTMP = value;
            }
        }
        
        /// <summary>
        /// COMPDIM is a one-digit NUM field kept as a string.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "COMPDIM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 105, Offset2 = 210)]
        [System.Xml.Serialization.XmlElementAttribute("COMPDIM")]
        public string COMPDIM
        {
            get
            {
                return this._COMPDIM;
            }
            set
            {
                this._COMPDIM = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TSTPNM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 106, Offset2 = 212)]
        [System.Xml.Serialization.XmlElementAttribute("TSTPNM")]
        public string TSTPNM
        {
            get
            {
                return this._TSTPNM;
            }
            set
            {
                this._TSTPNM = value;
            }
        }
        
        /// <summary>
        /// TSTPDAT (8 characters) and TSTPTIM (6 characters) are plain text fields. Any date or
        /// time parsing is left to the caller.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "TSTPDAT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 8, Length2 = 16, Offset = 118, Offset2 = 236)]
        [System.Xml.Serialization.XmlElementAttribute("TSTPDAT")]
        public string TSTPDAT
        {
            get
            {
                return this._TSTPDAT;
            }
            set
            {
                this._TSTPDAT = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "TSTPTIM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 6, Length2 = 12, Offset = 126, Offset2 = 252)]
        [System.Xml.Serialization.XmlElementAttribute("TSTPTIM")]
        public string TSTPTIM
        {
            get
            {
                return this._TSTPTIM;
            }
            set
            {
                this._TSTPTIM = value;
            }
        }
        
        /// <summary>
        /// TIMESTMP spans 132..151, which is why the one-character flags that follow start at 151.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "TIMESTMP", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 19, Length2 = 38, Offset = 132, Offset2 = 264)]
        [System.Xml.Serialization.XmlElementAttribute("TIMESTMP")]
        public string TIMESTMP
        {
            get
            {
                return this._TIMESTMP;
            }
            set
            {
                this._TIMESTMP = value;
            }
        }
        
        /// <summary>
        /// As with IS_CHABAS, the XML element name writes the underscore as "--5f". Serialized
        /// documents depend on this exact spelling.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "NOT_CHANGED", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 151, Offset2 = 302)]
        [System.Xml.Serialization.XmlElementAttribute("NOT_--5fCHANGED")]
        public string NOT_CHANGED
        {
            get
            {
                return this._NOT_CHANGED;
            }
            set
            {
                this._NOT_CHANGED = value;
            }
        }
        
        /// <summary>
        /// The XML element name again uses the "--5f" spelling in place of the underscore.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "CHANGED_WITH", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 152, Offset2 = 304)]
        [System.Xml.Serialization.XmlElementAttribute("CHANGED_--5fWITH")]
        public string CHANGED_WITH
        {
            get
            {
                return this._CHANGED_WITH;
            }
            set
            {
                this._CHANGED_WITH = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CREATEDDAT", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 8, Length2 = 16, Offset = 153, Offset2 = 306)]
        [System.Xml.Serialization.XmlElementAttribute("CREATEDDAT")]
        public string CREATEDDAT
        {
            get
            {
                return this._CREATEDDAT;
            }
            set
            {
                this._CREATEDDAT = value;
            }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName = "CREATEDTIM", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 6, Length2 = 12, Offset = 161, Offset2 = 322)]
        [System.Xml.Serialization.XmlElementAttribute("CREATEDTIM")]
        public string CREATEDTIM
        {
            get
            {
                return this._CREATEDTIM;
            }
            set
            {
                this._CREATEDTIM = value;
            }
        }
        
        /// <summary>
        /// This is the last field: offset 167 plus length 2 gives the structure Length of 169, and
        /// 334 plus 4 gives Length2 of 338.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "ACCESS", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 167, Offset2 = 334)]
        [System.Xml.Serialization.XmlElementAttribute("ACCESS")]
        public string ACCESS
        {
            get
            {
                return this._ACCESS;
            }
            set
            {
                this._ACCESS = value;
            }
        }
    }

    /// <summary>
    /// SAP Table RSZ_X_COMPDIRTable.
    /// </summary>
    [System.Serializable()]
    public class RSZ_X_COMPDIRTable : SAP.Connector.SAPTable
    {
        /// <summary>
        /// This must agree with CreateNewRow, so that rows built by the connector can be cast by
        /// the indexer.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSZ_X_COMPDIR);
        }
        
        /// <summary>
        /// This returns a new row with every field null.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSZ_X_COMPDIR();
        }
        
        /// <summary>
        /// Return the typed element of the collection that is located at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index of the element to return.
        /// </param>
        /// <value>
        /// The typed element at the specified position in the collection.
        /// </value>
        public RSZ_X_COMPDIR this[int index]
        {
            // The getter throws InvalidCastException if a non-RSZ_X_COMPDIR object was placed in
            // the list. A bad index throws ArgumentOutOfRangeException.
            get
            {
                return (RSZ_X_COMPDIR)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///  Adds an object to the end of the System.Collections.ArrayList. 
        /// </summary>
        /// <param name="value">
        /// The RSZ_X_COMPDIR to be added to the end of the ArrayList. 
        /// </param>
        /// <returns>
        /// The ArrayList index at which the value has been added. 
        /// </returns>
        public int Add(RSZ_X_COMPDIR value)
        {
            // Null and duplicate elements are accepted.
            return this.List.Add(value);
        }
        
        /// <summary>
        /// Inserts an element into the ArrayList at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index at which the new element should be inserted.
        /// </param>
        /// <param name="value">
        /// The element to insert.
        /// </param>
        public  void Insert(
            int index, 
            RSZ_X_COMPDIR value)
        {
            // Passing index equal to Count appends the element, and any index beyond that throws.
            this.List.Insert(index, value);
        }

        /// <summary>
        /// The index of the item in the array, if exists; otherwise -1
        /// </summary>
        public  int IndexOf(RSZ_X_COMPDIR value)
        {
            // The search uses the element's Equals.
            return this.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines whether an element is in the Array.
        /// </summary>
        /// <param name="value">
        /// The value to locate in the Array.
        /// </param>
        /// <returns>
        /// true if value is found in the Array;
        /// otherwise, false.
        /// </returns>
        public  bool Contains(RSZ_X_COMPDIR value)
        {
            // The check uses the same Equals as IndexOf.
            return this.List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first occurrence of a specific object from the System.Collections.ArrayList.
        /// </summary>
        /// <param name="value">
        /// The System.Object to remove from the System.Collections.ArrayList. The value can be null.
        /// </param>
        public void Remove(RSZ_X_COMPDIR value)
        {
            // Nothing happens if the element is not found.
            this.List.Remove(value);
        }
                
        /// <summary>
        /// Copies the entire SAPTable to a one-dimensional RSZ_X_COMPDIR array, starting at the
        /// specified index of the target array.
        /// </summary>
        /// <param name="array">
        /// The one-dimensional Array that is the destination.
        /// </param>
        /// <param name="index">
        /// Zero-based index in array at which copying begins.
        /// </param>
        /// <remarks>
        /// SAPTable.CopyTo requires that the number of elements in the 
        /// source SAPTable not be greater than the available space from index to the end 
        /// of the destination array.
        /// </remarks>
        public void CopyTo(RSZ_X_COMPDIR[] array, int index)
        {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// SAP Function Module Structure RSZ_X_COMPIC.
    /// </summary>
    [System.Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName = "RSZ_X_COMPIC", Length = 81, Length2 = 162)]
    public class RSZ_X_COMPIC : SAP.Connector.SAPStructure
    {
        private string _COMPUID;
        private string _GENUNIID;
        private string _INFOCUBE;
        private string _IS_MASTER;
        
        /// <summary>
        /// COMPUID has the same width as in RSZ_X_COMPDIR (25 characters), so values can be
        /// compared between the two record types without padding differences.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "COMPUID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
        [System.Xml.Serialization.XmlElementAttribute("COMPUID")]
        public string COMPUID
        {
            get
            {
                return this._COMPUID;
            }
            set
            {
                this._COMPUID = value;
            }
        }
        
        /// <summary>
        /// GENUNIID spans 25..50, and INFOCUBE begins at 50.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "GENUNIID", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 25, Offset2 = 50)]
        [System.Xml.Serialization.XmlElementAttribute("GENUNIID")]
        public string GENUNIID
        {
            get
            {
                return this._GENUNIID;
            }
            set
            {
                this._GENUNIID = value;
            }
        }
        
        /// <summary>
        /// INFOCUBE is 30 characters wide here and spans 50..80, the same width as
        /// RSZ_X_COBPRO.INFOCUBE.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "INFOCUBE", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 50, Offset2 = 100)]
        [System.Xml.Serialization.XmlElementAttribute("INFOCUBE")]
        public string INFOCUBE
        {
            get
            {
                return this._INFOCUBE;
            }
            set
            {
                this._INFOCUBE = value;
            }
        }
        
        /// <summary>
        /// This is the last field: offset 80 plus 1 gives the structure Length of 81, and 160 plus
        /// 2 gives 162. Its XML name uses the same "--5f" spelling as the other underscored names.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName = "IS_MASTER", RfcType = SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 80, Offset2 = 160)]
        [System.Xml.Serialization.XmlElementAttribute("IS_--5fMASTER")]
        public string IS_MASTER
        {
            get
            {
                return this._IS_MASTER;
            }
            set
            {
                this._IS_MASTER = value;
            }
        }
    }

    /// <summary>
    /// SAP Table RSZ_X_COMPICTable.
    /// </summary>
    [System.Serializable()]
    public class RSZ_X_COMPICTable : SAP.Connector.SAPTable
    {
        /// <summary>
        /// This must name the same class that CreateNewRow returns.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSZ_X_COMPIC);
        }
        
        /// <summary>
        /// This returns a new row with every field null.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSZ_X_COMPIC();
        }
        
        /// <summary>
        /// Return the typed element of the collection that is located at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index of the element to return.
        /// </param>
        /// <value>
        /// The typed element at the specified position in the collection.
        /// </value>
        public RSZ_X_COMPIC this[int index]
        {
            // The getter throws InvalidCastException on a foreign element type and
            // ArgumentOutOfRangeException on a bad index.
            get
            {
                return (RSZ_X_COMPIC)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        ///  Adds an object to the end of the System.Collections.ArrayList. 
        /// </summary>
        /// <param name="value">
        /// The RSZ_X_COMPIC to be added to the end of the ArrayList. 
        /// </param>
        /// <returns>
        /// The ArrayList index at which the value has been added. 
        /// </returns>
        public int Add(RSZ_X_COMPIC value)
        {
            // Null and duplicate elements are accepted.
            return this.List.Add(value);
        }
        
        /// <summary>
        /// Inserts an element into the ArrayList at the specified index.
        /// </summary>
        /// <param name="index">
        /// The zero-based index at which the new element should be inserted.
        /// </param>
        /// <param name="value">
        /// The element to insert.
        /// </param>
        public  void Insert(
            int index, 
            RSZ_X_COMPIC value)
        {
            // Passing index equal to Count appends the element, and any index beyond that throws.
            this.List.Insert(index, value);
        }

        /// <summary>
        /// The index of the item in the array, if exists; otherwise -1
        /// </summary>
        public  int IndexOf(RSZ_X_COMPIC value)
        {
            // The search uses the element's Equals.
            return this.List.IndexOf(value);
        }
        
        /// <summary>
        /// Determines whether an element is in the Array.
        /// </summary>
        /// <param name="value">
        /// The value to locate in the Array.
        /// </param>
        /// <returns>
        /// true if value is found in the Array;
        /// otherwise, false.
        /// </returns>
        public  bool Contains(RSZ_X_COMPIC value)
        {
            // The check uses the same Equals as IndexOf.
            return this.List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first occurrence of a specific object from the System.Collections.ArrayList.
        /// </summary>
        /// <param name="value">
        /// The System.Object to remove from the System.Collections.ArrayList. The value can be null.
        /// </param>
        public void Remove(RSZ_X_COMPIC value)
        {
            // Nothing happens if the element is not found.
            this.List.Remove(value);
        }
                
        /// <summary>
        /// Copies the entire SAPTable to a one-dimensional RSZ_X_COMPIC array, starting at the
        /// specified index of the target array.
        /// </summary>
        /// <param name="array">
        /// The one-dimensional Array that is the destination.
        /// </param>
        /// <param name="index">
        /// Zero-based index in array at which copying begins.
        /// </param>
        /// <remarks>
        /// SAPTable.CopyTo requires that the number of elements in the 
        /// source SAPTable not be greater than the available space from index to the end 
        /// of the destination array.
        /// </remarks>
        public void CopyTo(RSZ_X_COMPIC[] array, int index)
        {
            ((System.Collections.ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
