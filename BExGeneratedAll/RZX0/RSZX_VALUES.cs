/*
 * Maps one row of a 150-character RFC structure onto three string properties, with connector and
 * XML attributes on each. Unlike the other row classes here, it comes with no matching table
 * class.
 */
using System;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_VALUES.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_VALUES", Length=150, Length2=300)]
    public class RSZX_VALUES : global::SAP.Connector.SAPStructure {
        
        private string _CHAVL;
        
        private string _IOBJNM;
        
        private string _VALUE;
        
        /// <summary>
        /// CHAVL covers 0 to 59, IOBJNM covers 60 to 89 and VALUE covers 90 to 149. Here IOBJNM
        /// sits at offset 60, whereas in RSZX_SELOPT and RSZX_MEMBER it is at offset 0.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHAVL")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="CHAVL", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        public string CHAVL {
            get {
                return this._CHAVL;
            }
            set {
                this._CHAVL = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="IOBJNM", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=60, Offset2=120)]
        public string IOBJNM {
            get {
                return this._IOBJNM;
            }
            set {
                this._IOBJNM = value;
            }
        }
        
        /// <summary>
        /// These two attributes are listed in the opposite order from the properties above.
        /// Attribute order has no effect in C#.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="VALUE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=90, Offset2=180)]
        [System.Xml.Serialization.XmlElementAttribute("VALUE")]
        public string VALUE {
            get {
                return this._VALUE;
            }
            set {
                this._VALUE = value;
            }
        }
    }
}
