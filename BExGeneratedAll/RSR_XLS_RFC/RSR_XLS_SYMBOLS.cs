using System;
using SAP.Connector;
using System.Xml;
using System.Xml.Serialization;
using System.Collections;
using System.ComponentModel;

namespace dramevel.bi.et.Communication.RSR_XLS_RFC {

    /// <summary>
    /// RSR_XLS_SYMBOLS is a structure defined in ABAP, with the following structure:<br></br>
    /// <pre>
    ///Components of structure RSR_XLS_SYMBOLS</p><p></p>
    ///Component Name   Typing Type  Component type   Description    
    ///X             INT4          INT4       '' 
    ///Y             INT4          INT4       '' 
    ///TYPE          CHAR1         CHAR       '' 
    ///AXIS          CHAR1         CHAR       '' 
    ///NODE_POSIT    CHAR1         CHAR       '' 
    ///TLEVEL        FIXD2         NUM        '' 
    ///TXTID         FIXD7         NUM        '' 
    ///TXTINDEX      FIXD7         NUM        '' 
    ///ICON_SHIFT    FIXD2         NUM        '' 
    ///POSITION      INT4          INT4       '' 
    ///URL           CHAR255       CHAR       '' 
    ///
    ///</pre>
    /// </summary> 
    [Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_XLS_SYMBOLS", Length=292, Length2=568)]
    public class RSR_XLS_SYMBOLS : SAPStructure {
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
        
        private string _Type;
        /// <summary>
        ///CHAR (TYPE) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=8, Offset2=8)]
        [System.Xml.Serialization.XmlElementAttribute("TYPE")]
        public string Type {
            get {
                return _Type;
            }
            set {
                _Type = value;
            }
        }
        
        private string _Axis;
        /// <summary>
        ///CHAR (AXIS) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="AXIS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=9, Offset2=10)]
        [System.Xml.Serialization.XmlElementAttribute("AXIS")]
        public string Axis {
            get {
                return _Axis;
            }
            set {
                _Axis = value;
            }
        }
        
        private string _Node_Posit;
        /// <summary>
        ///CHAR (NODE_POSIT) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="NODE_POSIT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=10, Offset2=12)]
        [System.Xml.Serialization.XmlElementAttribute("NODE_--5fPOSIT")]
        public string Node_Posit {
            get {
                return _Node_Posit;
            }
            set {
                _Node_Posit = value;
            }
        }
        
        private string _Tlevel;
        /// <summary>
        ///NUM (TLEVEL) - FIXD<br></br>
        /// length = 2, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="TLEVEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=11, Offset2=14)]
        [System.Xml.Serialization.XmlElementAttribute("TLEVEL")]
        public string Tlevel {
            get {
                return _Tlevel;
            }
            set {
                _Tlevel = value;
            }
        }
        
        private string _Txtid;
        /// <summary>
        ///NUM (TXTID) - FIXD<br></br>
        /// length = 7, length2 = 14 
        /// </summary>
        [RfcFieldAttribute(AbapName="TXTID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=7, Length2=14, Offset=13, Offset2=18)]
        [System.Xml.Serialization.XmlElementAttribute("TXTID")]
        public string Txtid {
            get {
                return _Txtid;
            }
            set {
                _Txtid = value;
            }
        }
        
        private string _Txtindex;
        /// <summary>
        ///NUM (TXTINDEX) - FIXD<br></br>
        /// length = 7, length2 = 14 
        /// </summary>
        [RfcFieldAttribute(AbapName="TXTINDEX", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=7, Length2=14, Offset=20, Offset2=32)]
        [System.Xml.Serialization.XmlElementAttribute("TXTINDEX")]
        public string Txtindex {
            get {
                return _Txtindex;
            }
            set {
                _Txtindex = value;
            }
        }
        
        private string _Icon_Shift;
        /// <summary>
        ///NUM (ICON_SHIFT) - FIXD<br></br>
        /// length = 2, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="ICON_SHIFT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=27, Offset2=46)]
        [System.Xml.Serialization.XmlElementAttribute("ICON_--5fSHIFT")]
        public string Icon_Shift {
            get {
                return _Icon_Shift;
            }
            set {
                _Icon_Shift = value;
            }
        }
        
        private int _Position;
        /// <summary>
        ///INT4 (POSITION) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="POSITION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=32, Offset2=52)]
        [System.Xml.Serialization.XmlElementAttribute("POSITION")]
        public int Position {
            get {
                return _Position;
            }
            set {
                _Position = value;
            }
        }
        
        private string _Url;
        /// <summary>
        ///CHAR (URL) - CHAR<br></br>
        /// length = 255, length2 = 510 
        /// </summary>
        [RfcFieldAttribute(AbapName="URL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=36, Offset2=56)]
        [System.Xml.Serialization.XmlElementAttribute("URL")]
        public string Url {
            get {
                return _Url;
            }
            set {
                _Url = value;
            }
        }
        
        #endregion Attributes
        
        /// <summary>
        /// Initializes a new RSR_XLS_SYMBOLS instance 
        /// </summary>
        public RSR_XLS_SYMBOLS() {
        }
    }
    
    /// <summary>
    /// Strongly typed table for SAP structure RSR_XLS_SYMBOLS 
    /// </summary>
    [Serializable()]
    public class RSR_XLS_SYMBOLSTable : SAPTable {
        
        /// <summary>
        /// Returns the .Net type of a particular SAP table row 
        /// </summary>
        public override Type GetElementType() {
            return typeof(RSR_XLS_SYMBOLS);
        }
        
        /// <summary>
        /// Creates a new row in the SAP table with type RSR_XLS_SYMBOLS 
        /// </summary>
        public override Object CreateNewRow() {
            return new RSR_XLS_SYMBOLS();
        }
        
        #region "Do not edit: access to strong typed rows"
        public RSR_XLS_SYMBOLS this[int index]
        {
            get
            {
                return (RSR_XLS_SYMBOLS)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
        
        public int Add(RSR_XLS_SYMBOLS value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSR_XLS_SYMBOLS value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSR_XLS_SYMBOLS value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSR_XLS_SYMBOLS value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSR_XLS_SYMBOLS value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSR_XLS_SYMBOLS[] array, int index)
        {
            ((ICollection) List).CopyTo(array, index);
        }
        #endregion "Do not edit: access to strong typed rows"            
    }
}
