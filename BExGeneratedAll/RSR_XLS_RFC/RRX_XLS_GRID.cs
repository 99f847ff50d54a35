using System;
using SAP.Connector;
using System.Xml;
using System.Xml.Serialization;
using System.Collections;
using System.ComponentModel;

namespace dramevel.bi.et.Communication.RSR_XLS_RFC {

    /// <summary>
    /// RRX_XLS_GRID is a structure defined in ABAP, with the following structure:<br></br>
    /// <pre>
    ///Components of structure RRX_XLS_GRID</p><p></p>
    ///Component Name   Typing Type  Component type   Description    
    ///X             INT4          INT4       '' X position of the symbol
    ///Y             INT4          INT4       '' Y position of the symbol
    ///DATA          CHAR          CHAR       '' 
    ///CONTENT       NUMC4         CHAR       '' Content of the cell
    ///TLEVEL        FIXD2         NUM        '' 
    ///DRILLSTATE    CHAR1         CHAR       '' 
    ///MWKZ          CHAR1         CHAR       '' 
    ///NUM_PREC      CHAR1         CHAR       '' 
    ///NUM_SCALE     CHAR1         CHAR       '' 
    ///CURRENCY      CURR5         CHAR       '' 
    ///UNIT          UNIT3         CHAR       '' 
    ///ICON_SHIFT    FIXD2         NUM        '' 
    ///DATACELLTYPE  CHAR3         CHAR       '' 
    ///CHAVL_EXT     CHAR70        CHAR       '' 
    ///IOBJNM        CHAR30        CHAR       '' 
    ///IOBJNM_COLUMN CHAR30        CHAR       '' 
    ///IOBJNM_ROW    CHAR30        CHAR       '' 
    ///ELTUID1       CHAR25        CHAR       '' 
    ///ELTUID2       CHAR25        CHAR       '' 
    ///ROW           INT4          INT4       '' 
    ///COLUMN        INT4          INT4       '' 
    ///NODE_IOBJNM   CHAR30        CHAR       '' 
    ///INPUT         CHAR1         CHAR       '' 
    ///VALTYPE       CHAR1         CHAR       '' 
    ///
    ///</pre>
    /// </summary> 
    [Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RRX_XLS_GRID", Length=356, Length2=692)]
    public class RRX_XLS_GRID : SAPStructure {
        #region Attributes

        private int _X;
        /// <summary>
        ///INT4 (X) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="X", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("X")]
        public int X {
            get {
                return _X;
            }
            set {
                _X = value;
            }
        }
        
        private int _Y;
        /// <summary>
        ///INT4 (Y) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="Y", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=4, Offset2=4)]
        [System.Xml.Serialization.XmlElementAttribute("Y")]
        public int Y {
            get {
                return _Y;
            }
            set {
                _Y = value;
            }
        }
        
        private string _Data;
        /// <summary>
        ///CHAR (DATA) - CHAR<br></br>
        /// length = 73, length2 = 146 
        /// </summary>
        [RfcFieldAttribute(AbapName="DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=73, Length2=146, Offset=8, Offset2=8)]
        [System.Xml.Serialization.XmlElementAttribute("DATA")]
        public string Data {
            get {
                return _Data;
            }
            set {
                _Data = value;
            }
        }
        
        private string _Content;
        /// <summary>
        ///CHAR (CONTENT) - NUMC<br></br>
        /// length = 4, length2 = 8 
        /// <br></br>Content of the cell
        /// </summary>
        [RfcFieldAttribute(AbapName="CONTENT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=81, Offset2=154)]
        [System.Xml.Serialization.XmlElementAttribute("CONTENT")]
        public string Content {
            get {
                return _Content;
            }
            set {
                _Content = value;
            }
        }
        
        private string _Tlevel;
        /// <summary>
        ///NUM (TLEVEL) - FIXD<br></br>
        /// length = 2, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="TLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=85, Offset2=162)]
        [System.Xml.Serialization.XmlElementAttribute("TLEVEL")]
        public string Tlevel {
            get {
                return _Tlevel;
            }
            set {
                _Tlevel = value;
            }
        }
        
        private string _Drillstate;
        /// <summary>
        ///CHAR (DRILLSTATE) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="DRILLSTATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=87, Offset2=166)]
        [System.Xml.Serialization.XmlElementAttribute("DRILLSTATE")]
        public string Drillstate {
            get {
                return _Drillstate;
            }
            set {
                _Drillstate = value;
            }
        }
        
        private string _Mwkz;
        /// <summary>
        ///CHAR (MWKZ) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="MWKZ", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=88, Offset2=168)]
        [System.Xml.Serialization.XmlElementAttribute("MWKZ")]
        public string Mwkz {
            get {
                return _Mwkz;
            }
            set {
                _Mwkz = value;
            }
        }
        
        private string _Num_Prec;
        /// <summary>
        ///CHAR (NUM_PREC) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="NUM_PREC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=89, Offset2=170)]
        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fPREC")]
        public string Num_Prec {
            get {
                return _Num_Prec;
            }
            set {
                _Num_Prec = value;
            }
        }
        
        private string _Num_Scale;
        /// <summary>
        ///CHAR (NUM_SCALE) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="NUM_SCALE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=90, Offset2=172)]
        [System.Xml.Serialization.XmlElementAttribute("NUM_--5fSCALE")]
        public string Num_Scale {
            get {
                return _Num_Scale;
            }
            set {
                _Num_Scale = value;
            }
        }
        
        private string _Currency;
        /// <summary>
        ///CHAR (CURRENCY) - CURR<br></br>
        /// length = 5, length2 = 10 
        /// </summary>
        [RfcFieldAttribute(AbapName="CURRENCY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=5, Length2=10, Offset=91, Offset2=174)]
        [System.Xml.Serialization.XmlElementAttribute("CURRENCY")]
        public string Currency {
            get {
                return _Currency;
            }
            set {
                _Currency = value;
            }
        }
        
        private string _Unit;
        /// <summary>
        ///CHAR (UNIT) - UNIT<br></br>
        /// length = 3, length2 = 6 
        /// </summary>
        [RfcFieldAttribute(AbapName="UNIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=96, Offset2=184)]
        [System.Xml.Serialization.XmlElementAttribute("UNIT")]
        public string Unit {
            get {
                return _Unit;
            }
            set {
                _Unit = value;
            }
        }
        
        private string _Icon_Shift;
        /// <summary>
        ///NUM (ICON_SHIFT) - FIXD<br></br>
        /// length = 2, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="ICON_SHIFT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=99, Offset2=190)]
        [System.Xml.Serialization.XmlElementAttribute("ICON_--5fSHIFT")]
        public string Icon_Shift {
            get {
                return _Icon_Shift;
            }
            set {
                _Icon_Shift = value;
            }
        }
        
        private string _Datacelltype;
        /// <summary>
        ///CHAR (DATACELLTYPE) - CHAR<br></br>
        /// length = 3, length2 = 6 
        /// </summary>
        [RfcFieldAttribute(AbapName="DATACELLTYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=101, Offset2=194)]
        [System.Xml.Serialization.XmlElementAttribute("DATACELLTYPE")]
        public string Datacelltype {
            get {
                return _Datacelltype;
            }
            set {
                _Datacelltype = value;
            }
        }
        
        private string _Chavl_Ext;
        /// <summary>
        ///CHAR (CHAVL_EXT) - CHAR<br></br>
        /// length = 70, length2 = 140 
        /// </summary>
        [RfcFieldAttribute(AbapName="CHAVL_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=104, Offset2=200)]
        [System.Xml.Serialization.XmlElementAttribute("CHAVL_--5fEXT")]
        public string Chavl_Ext {
            get {
                return _Chavl_Ext;
            }
            set {
                _Chavl_Ext = value;
            }
        }
        
        private string _Iobjnm;
        /// <summary>
        ///CHAR (IOBJNM) - CHAR<br></br>
        /// length = 30, length2 = 60 
        /// </summary>
        [RfcFieldAttribute(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=174, Offset2=340)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        public string Iobjnm {
            get {
                return _Iobjnm;
            }
            set {
                _Iobjnm = value;
            }
        }
        
        private string _Iobjnm_Column;
        /// <summary>
        ///CHAR (IOBJNM_COLUMN) - CHAR<br></br>
        /// length = 30, length2 = 60 
        /// </summary>
        [RfcFieldAttribute(AbapName="IOBJNM_COLUMN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=204, Offset2=400)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM_--5fCOLUMN")]
        public string Iobjnm_Column {
            get {
                return _Iobjnm_Column;
            }
            set {
                _Iobjnm_Column = value;
            }
        }
        
        private string _Iobjnm_Row;
        /// <summary>
        ///CHAR (IOBJNM_ROW) - CHAR<br></br>
        /// length = 30, length2 = 60 
        /// </summary>
        [RfcFieldAttribute(AbapName="IOBJNM_ROW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=234, Offset2=460)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM_--5fROW")]
        public string Iobjnm_Row {
            get {
                return _Iobjnm_Row;
            }
            set {
                _Iobjnm_Row = value;
            }
        }
        
        private string _Eltuid1;
        /// <summary>
        ///CHAR (ELTUID1) - CHAR<br></br>
        /// length = 25, length2 = 50 
        /// </summary>
        [RfcFieldAttribute(AbapName="ELTUID1", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=264, Offset2=520)]
        [System.Xml.Serialization.XmlElementAttribute("ELTUID1")]
        public string Eltuid1 {
            get {
                return _Eltuid1;
            }
            set {
                _Eltuid1 = value;
            }
        }
        
        private string _Eltuid2;
        /// <summary>
        ///CHAR (ELTUID2) - CHAR<br></br>
        /// length = 25, length2 = 50 
        /// </summary>
        [RfcFieldAttribute(AbapName="ELTUID2", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=289, Offset2=570)]
        [System.Xml.Serialization.XmlElementAttribute("ELTUID2")]
        public string Eltuid2 {
            get {
                return _Eltuid2;
            }
            set {
                _Eltuid2 = value;
            }
        }
        
        private int _Row;
        /// <summary>
        ///INT4 (ROW) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="ROW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=316, Offset2=620)]
        [System.Xml.Serialization.XmlElementAttribute("ROW")]
        public int Row {
            get {
                return _Row;
            }
            set {
                _Row = value;
            }
        }
        
        private int _Column;
        /// <summary>
        ///INT4 (COLUMN) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="COLUMN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=320, Offset2=624)]
        [System.Xml.Serialization.XmlElementAttribute("COLUMN")]
        public int Column {
            get {
                return _Column;
            }
            set {
                _Column = value;
            }
        }
        
        private string _Node_Iobjnm;
        /// <summary>
        ///CHAR (NODE_IOBJNM) - CHAR<br></br>
        /// length = 30, length2 = 60 
        /// </summary>
        [RfcFieldAttribute(AbapName="NODE_IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=324, Offset2=628)]
        [System.Xml.Serialization.XmlElementAttribute("NODE_--5fIOBJNM")]
        public string Node_Iobjnm {
            get {
                return _Node_Iobjnm;
            }
            set {
                _Node_Iobjnm = value;
            }
        }
        
        private string _Input;
        /// <summary>
        ///CHAR (INPUT) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="INPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=354, Offset2=688)]
        [System.Xml.Serialization.XmlElementAttribute("INPUT")]
        public string Input {
            get {
                return _Input;
            }
            set {
                _Input = value;
            }
        }
        
        private string _Valtype;
        /// <summary>
        ///CHAR (VALTYPE) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="VALTYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=355, Offset2=690)]
        [System.Xml.Serialization.XmlElementAttribute("VALTYPE")]
        public string Valtype {
            get {
                return _Valtype;
            }
            set {
                _Valtype = value;
            }
        }
        
        #endregion Attributes
        
        /// <summary>
        /// Initializes a new RRX_XLS_GRID instance 
        /// </summary>
        public RRX_XLS_GRID() {
        }
    }
    
    /// <summary>
    /// Strongly typed table for SAP structure RRX_XLS_GRID 
    /// </summary>
    [Serializable()]
    public class RRX_XLS_GRIDTable : SAPTable {
        
        /// <summary>
        /// Returns the .Net type of a particular SAP table row 
        /// </summary>
        public override Type GetElementType() {
            return typeof(RRX_XLS_GRID);
        }
        
        /// <summary>
        /// Creates a new row in the SAP table with type RRX_XLS_GRID 
        /// </summary>
        public override Object CreateNewRow() {
            return new RRX_XLS_GRID();
        }
        
        #region "Do not edit: access to strong typed rows"
        public RRX_XLS_GRID this[int index]
        {
            get
            {
                return (RRX_XLS_GRID)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
        
        public int Add(RRX_XLS_GRID value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RRX_XLS_GRID value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RRX_XLS_GRID value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RRX_XLS_GRID value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RRX_XLS_GRID value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RRX_XLS_GRID[] array, int index)
        {
            ((ICollection) List).CopyTo(array, index);
        }
        #endregion "Do not edit: access to strong typed rows"            
    }
}
