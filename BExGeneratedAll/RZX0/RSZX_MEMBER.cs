/*
 * Maps one row of a 224-character RFC structure onto seven string properties, and provides a typed
 * list of such rows. As in the other row classes, each property pairs a connector field
 * description with an XML element name, and the doubled Offset2 and Length2 track the single-width
 * values exactly. Four of the XML names differ from their property names, so serialized XML cannot
 * be matched to the properties by property name alone. The table wraps the inherited List and adds
 * typed Add, Insert, IndexOf, Contains, Remove and CopyTo.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_MEMBER.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_MEMBER", Length=224, Length2=448)]
    public class RSZX_MEMBER : global::SAP.Connector.SAPStructure {
        
        private string _IOBJNM;
        
        private string _MEMBER_EXT;
        
        private string _MEMBER_INT;
        
        private string _MEMBER_TXTLG;
        
        private string _CHECK_EXISTANCE;
        
        private string _INT_TO_EXT;
        
        private string _ACCESS;
        
        /// <summary>
        /// Layout: IOBJNM covers 0 to 29, MEMBER_EXT covers 30 to 99 (70 characters), MEMBER_INT
        /// covers 100 to 159, MEMBER_TXTLG covers 160 to 219, the two flags sit at 220 and 221, and
        /// ACCESS covers 222 to 223. The total is the Length of 224.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }
        
        /// <summary>
        /// MEMBER_EXT is 70 characters wide but MEMBER_INT is only 60. A value copied from the
        /// first into the second can be longer than the second's declared width, and nothing here
        /// checks that.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("MEMBER_--5fEXT")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="MEMBER_EXT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=30, Offset2=60)]
        public string MEMBER_EXT {
            get {
                return this._MEMBER_EXT;
            }
            set {
                this._MEMBER_EXT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MEMBER_--5fINT")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="MEMBER_INT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=100, Offset2=200)]
        public string MEMBER_INT {
            get {
                return this._MEMBER_INT;
            }
            set {
                this._MEMBER_INT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MEMBER_--5fTXTLG")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="MEMBER_TXTLG", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=160, Offset2=320)]
        public string MEMBER_TXTLG {
            get {
                return this._MEMBER_TXTLG;
            }
            set {
                this._MEMBER_TXTLG = value;
            }
        }
        
        /// <summary>
        /// The AbapName has to match the remote field name letter for letter, so its spelling must
        /// not be changed to match ordinary English.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="CHECK_EXISTANCE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=220, Offset2=440)]
        [System.Xml.Serialization.XmlElementAttribute("CHECK_--5fEXISTANCE")]
        public string CHECK_EXISTANCE {
            get {
                return this._CHECK_EXISTANCE;
            }
            set {
                this._CHECK_EXISTANCE = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="INT_TO_EXT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=221, Offset2=442)]
        [System.Xml.Serialization.XmlElementAttribute("INT_--5fTO_--5fEXT")]
        public string INT_TO_EXT {
            get {
                return this._INT_TO_EXT;
            }
            set {
                this._INT_TO_EXT = value;
            }
        }
        
        /// <summary>
        /// ACCESS has the type RFCTYPE_NUM with two positions but is stored as a string. A value
        /// such as "05" keeps its leading zero, and nothing here validates the digits.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="ACCESS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=222, Offset2=444)]
        [System.Xml.Serialization.XmlElementAttribute("ACCESS")]
        public string ACCESS {
            get {
                return this._ACCESS;
            }
            set {
                this._ACCESS = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_MEMBERTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_MEMBERTable : global::SAP.Connector.SAPTable {

        public override Type GetElementType()
        {
            return typeof(RSZX_MEMBER);
        }

        public override object CreateNewRow()
        {
            return new RSZX_MEMBER();
        }

        /// <summary>
        /// The cast runs on every read. A foreign object placed in List through the base class
        /// surfaces here as InvalidCastException.
        /// </summary>
        public RSZX_MEMBER this[int index]
        {
            get {
            return (RSZX_MEMBER) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_MEMBER value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_MEMBER value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_MEMBER value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_MEMBER value)
        {
            return List.Contains(value);
        }
        
        /// <summary>
        /// Passes through to the inherited List.Remove, which matches by Equals. If no override is
        /// shown, that means reference identity, so a different instance with the same field values
        /// is not removed.
        /// </summary>
        public void Remove(RSZX_MEMBER value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSZX_MEMBER[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
