/*
 * Maps one row of a 173-character RFC structure onto five string properties, and provides a typed
 * list of such rows. The SIGN, OPTION, LOW and HIGH fields follow the layout of an ABAP range row,
 * preceded by a 30-character IOBJNM. The table class follows the same typed-wrapper pattern over
 * the inherited List as the other row classes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_SELOPT.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_SELOPT", Length=173, Length2=346)]
    public class RSZX_SELOPT : global::SAP.Connector.SAPStructure {
        
        private string _IOBJNM;
        
        private string _SIGN;
        
        private string _OPTION;
        
        private string _LOW;
        
        private string _HIGH;
        
        /// <summary>
        /// Layout: IOBJNM covers 0 to 29, SIGN sits at 30, OPTION covers 31 to 32, LOW covers 33 to
        /// 102 and HIGH covers 103 to 172. The total is the structure Length of 173.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }
        
        /// <summary>
        /// SIGN is one character and OPTION is two. The setters do not restrict them to any set of
        /// codes.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="SIGN", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [System.Xml.Serialization.XmlElementAttribute("SIGN")]
        public string SIGN {
            get {
                return this._SIGN;
            }
            set {
                this._SIGN = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("OPTION")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="OPTION", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=31, Offset2=62)]
        public string OPTION {
            get {
                return this._OPTION;
            }
            set {
                this._OPTION = value;
            }
        }
        
        /// <summary>
        /// LOW and HIGH share the same 70-character width, so any value that fits one fits the
        /// other.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LOW")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="LOW", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=33, Offset2=66)]
        public string LOW {
            get {
                return this._LOW;
            }
            set {
                this._LOW = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="HIGH", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=103, Offset2=206)]
        [System.Xml.Serialization.XmlElementAttribute("HIGH")]
        public string HIGH {
            get {
                return this._HIGH;
            }
            set {
                this._HIGH = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_SELOPTTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_SELOPTTable : global::SAP.Connector.SAPTable {

        public override Type GetElementType()
        {
            return typeof(RSZX_SELOPT);
        }

        public override object CreateNewRow()
        {
            return new RSZX_SELOPT();
        }

        /// <summary>
        /// The setter replaces the row at that index. The getter fails with InvalidCastException on
        /// a foreign object.
        /// </summary>
        public RSZX_SELOPT this[int index]
        {
            get {
            return (RSZX_SELOPT) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_SELOPT value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_SELOPT value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_SELOPT value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_SELOPT value)
        {
            return List.Contains(value);
        }
        
        /// <summary>
        /// Removes the first entry the inherited List matches. If nothing matches, List.Remove on
        /// an IList does nothing.
        /// </summary>
        public void Remove(RSZX_SELOPT value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSZX_SELOPT[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
