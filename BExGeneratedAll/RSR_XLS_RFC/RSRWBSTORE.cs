using System;
using SAP.Connector;
using System.Xml;
using System.Xml.Serialization;
using System.Collections;
using System.ComponentModel;

namespace dramevel.bi.et.Communication.RSR_XLS_RFC {

    /// <summary>
    /// RSRWBSTORE is a structure defined in ABAP, with the following structure:<br></br>
    /// <pre>
    ///Components of structure RSRWBSTORE</p><p></p>
    ///Component Name   Typing Type  Component type   Description    
    ///WORKBOOKID    RSRWORKBOOKID CHAR25        '' 
    ///OBJVERS       CHAR1         CHAR        '' 
    ///LINENUMBER    INT4          INT4        '' 
    ///CLUSTR        INT2          INT2        '' Length for cluster control fields
    ///CLUSTD        RAW2886       BYTE        '' Cluster control fields
    ///
    ///</pre>
    /// </summary> 
    [Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSRWBSTORE", Length=2920, Length2=2944)]
    public class RSRWBSTORE : SAPStructure {
        #region Attributes

        private string _Workbookid;
        /// <summary>
        ///CHAR (WORKBOOKID) - RSRWORKBOOKID<br></br>
        /// length = 25, length2 = 50 
        /// </summary>
        [RfcFieldAttribute(AbapName="WORKBOOKID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("WORKBOOKID")]
        public string Workbookid {
            get {
                return _Workbookid;
            }
            set {
                _Workbookid = value;
            }
        }
        
        private string _Objvers;
        /// <summary>
        ///CHAR (OBJVERS) - CHAR<br></br>
        /// length = 1, length2 = 2 
        /// </summary>
        [RfcFieldAttribute(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=25, Offset2=50)]
        [System.Xml.Serialization.XmlElementAttribute("OBJVERS")]
        public string Objvers {
            get {
                return _Objvers;
            }
            set {
                _Objvers = value;
            }
        }
        
        private int _Linenumber;
        /// <summary>
        ///INT4 (LINENUMBER) - INT4<br></br>
        /// length = 4, length2 = 4 
        /// </summary>
        [RfcFieldAttribute(AbapName="LINENUMBER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=28, Offset2=52)]
        [System.Xml.Serialization.XmlElementAttribute("LINENUMBER")]
        public int Linenumber {
            get {
                return _Linenumber;
            }
            set {
                _Linenumber = value;
            }
        }
        
        private short _Clustr;
        /// <summary>
        ///INT2 (CLUSTR) - INT2<br></br>
        /// length = 2, length2 = 2 
        /// <br></br>Length for cluster control fields
        /// </summary>
        [RfcFieldAttribute(AbapName="CLUSTR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT2, Length=2, Length2=2, Offset=32, Offset2=56)]
        [System.Xml.Serialization.XmlElementAttribute("CLUSTR")]
        public short Clustr {
            get {
                return _Clustr;
            }
            set {
                _Clustr = value;
            }
        }
        
        private byte[] _Clustd;
        /// <summary>
        ///BYTE (CLUSTD) - RAW<br></br>
        /// length = 2886, length2 = 2886 
        /// <br></br>Cluster control fields
        /// </summary>
        [RfcFieldAttribute(AbapName="CLUSTD", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BYTE, Length=2886, Length2=2886, Offset=34, Offset2=58)]
        [System.Xml.Serialization.XmlElementAttribute("CLUSTD")]
        public byte[] Clustd {
            get {
                return _Clustd;
            }
            set {
                _Clustd = value;
            }
        }
        
        #endregion Attributes
        
        /// <summary>
        /// Initializes a new RSRWBSTORE instance 
        /// </summary>
        public RSRWBSTORE() {
        }
    }
    
    /// <summary>
    /// Strongly typed table for SAP structure RSRWBSTORE 
    /// </summary>
    [Serializable()]
    public class RSRWBSTORETable : SAPTable {
        
        /// <summary>
        /// Returns the .Net type of a particular SAP table row 
        /// </summary>
        public override Type GetElementType() {
            return typeof(RSRWBSTORE);
        }
        
        /// <summary>
        /// Creates a new row in the SAP table with type RSRWBSTORE 
        /// </summary>
        public override Object CreateNewRow() {
            return new RSRWBSTORE();
        }
        
        #region "Do not edit: access to strong typed rows"
        public RSRWBSTORE this[int index]
        {
            get
            {
                return (RSRWBSTORE)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
        
        public int Add(RSRWBSTORE value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSRWBSTORE value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSRWBSTORE value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSRWBSTORE value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSRWBSTORE value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSRWBSTORE[] array, int index)
        {
            ((ICollection) List).CopyTo(array, index);
        }
        #endregion "Do not edit: access to strong typed rows"            
    }
}
