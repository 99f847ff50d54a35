using System;
using SAP.Connector;
using System.Xml;
using System.Xml.Serialization;
using System.Collections;
using System.ComponentModel;

namespace dramevel.bi.et.Communication.RSR_XLS_RFC {

    /// <summary>
    /// RSSTA_S_EVENTINPUT is a structure defined in ABAP, with the following structure:<br></br>
    /// <pre>
    ///Components of structure RSSTA_S_EVENTINPUT</p><p></p>
    ///Component Name   Typing Type  Component type   Description    
    ///EVENTID       CHAR9         NUM        '' 
    ///HANDLEID      CHAR4         NUM        '' 
    ///HANDLETP      CHAR4         CHAR       '' 
    ///OBJNAME       CHAR30        CHAR       '' 
    ///EVTIME        DEC11         P          Starting point for time measurement
    ///EVCOUNT       DEC8          P          
    ///
    ///</pre>
    /// </summary> 
    [Serializable()]
    [SAP.Connector.RfcStructureAttribute(AbapName="RSSTA_S_EVENTINPUT", Length=66, Length2=114)]
    public class RSSTA_S_EVENTINPUT : SAPStructure {
        #region Attributes
        
        private string _Eventid;
        /// <summary>
        ///NUM (EVENTID) - CHAR<br></br>
        /// length = 9, length2 = 18 
        /// </summary>
        [RfcFieldAttribute(AbapName="EVENTID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=9, Length2=18, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("EVENTID")]
        public string Eventid {
            get {
                return _Eventid;
            }
            set {
                _Eventid = value;
            }
        }
        
        private string _Handleid;
        /// <summary>
        ///NUM (HANDLEID) - CHAR<br></br>
        /// length = 4, length2 = 8 
        /// </summary>
        [RfcFieldAttribute(AbapName="HANDLEID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=9, Offset2=18)]
        [System.Xml.Serialization.XmlElementAttribute("HANDLEID")]
        public string Handleid {
            get {
                return _Handleid;
            }
            set {
                _Handleid = value;
            }
        }
        
        private string _Handletp;
        /// <summary>
        ///CHAR (HANDLETP) - CHAR<br></br>
        /// length = 4, length2 = 8 
        /// </summary>
        [RfcFieldAttribute(AbapName="HANDLETP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=13, Offset2=26)]
        [System.Xml.Serialization.XmlElementAttribute("HANDLETP")]
        public string Handletp {
            get {
                return _Handletp;
            }
            set {
                _Handletp = value;
            }
        }
        
        private string _Objname;
        /// <summary>
        ///CHAR (OBJNAME) - CHAR<br></br>
        /// length = 30, length2 = 60 
        /// </summary>
        [RfcFieldAttribute(AbapName="OBJNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=17, Offset2=34)]
        [System.Xml.Serialization.XmlElementAttribute("OBJNAME")]
        public string Objname {
            get {
                return _Objname;
            }
            set {
                _Objname = value;
            }
        }
        
        private decimal _Evtime;
        /// <summary>
        ///BCD (EVTIME) - DEC<br></br>
        /// length = 11, length2 = 11,  decimals = 6 
        /// <br></br>Starting point for time measurement
        /// </summary>
        [RfcFieldAttribute(AbapName="EVTIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=11, Length2=11, Decimals=6, Offset=47, Offset2=94)]
        [System.Xml.Serialization.XmlElementAttribute("EVTIME")]
        public decimal Evtime {
            get {
                return _Evtime;
            }
            set {
                _Evtime = value;
            }
        }
        
        private decimal _Evcount;
        /// <summary>
        ///BCD (EVCOUNT) - DEC<br></br>
        /// length = 8, length2 = 8 
        /// </summary>
        [RfcFieldAttribute(AbapName="EVCOUNT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=58, Offset2=105)]
        [System.Xml.Serialization.XmlElementAttribute("EVCOUNT")]
        public decimal Evcount {
            get {
                return _Evcount;
            }
            set {
                _Evcount = value;
            }
        }
        
        #endregion Attributes
        
        /// <summary>
        /// Initializes a new RSSTA_S_EVENTINPUT instance 
        /// </summary>
        public RSSTA_S_EVENTINPUT() {
        }
    }
    
    /// <summary>
    /// Strongly typed table for SAP structure RSSTA_S_EVENTINPUT 
    /// </summary>
    [Serializable()]
    public class RSSTA_S_EVENTINPUTTable : SAPTable {
        
        /// <summary>
        /// Returns the .Net type of a particular SAP table row 
        /// </summary>
        public override Type GetElementType() {
            return typeof(RSSTA_S_EVENTINPUT);
        }
        
        /// <summary>
        /// Creates a new row in the SAP table with type RSSTA_S_EVENTINPUT 
        /// </summary>
        public override Object CreateNewRow() {
            return new RSSTA_S_EVENTINPUT();
        }
        
        #region "Do not edit: access to strong typed rows"
        public RSSTA_S_EVENTINPUT this[int index]
        {
            get
            {
                return (RSSTA_S_EVENTINPUT)List[index];
            }
            set
            {
                List[index] = value;
            }
        }
        
        public int Add(RSSTA_S_EVENTINPUT value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSSTA_S_EVENTINPUT value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSSTA_S_EVENTINPUT value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSSTA_S_EVENTINPUT value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSSTA_S_EVENTINPUT value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSSTA_S_EVENTINPUT[] array, int index)
        {
            ((ICollection) List).CopyTo(array, index);
        }
        #endregion "Do not edit: access to strong typed rows"            
    }
}
