/*
 * Maps one row of a 68-character RFC structure onto nine string properties, and provides a typed
 * list of such rows. Each property carries two attributes. RfcFieldAttribute gives the ABAP field
 * name, the RFC type, the width and the start position that the SAP connector uses.
 * XmlElementAttribute gives the element name used by XML serialization. In every field, Offset2
 * and Length2 are exactly twice Offset and Length, and the structure-level Length2 of 136 is
 * likewise twice 68. The table class keeps its rows in the List it inherits from SAPTable and
 * casts them back to RSZX_IPAR_VAR_GET when they are read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_IPAR_VAR_GET.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_VAR_GET", Length=68, Length2=136)]
    public class RSZX_IPAR_VAR_GET : global::SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Backing field for CHANM. The setters do no trimming, padding or length check, so null or
        /// over-long strings are stored exactly as given.
        /// </summary>
        private string _CHANM;
        
        private string _VARTYP;
        
        private string _VALUEVARS;
        
        private string _HNODEVARS;
        
        private string _HIERVARS;
        
        private string _VERSVARS;
        
        private string _DATEVARS;
        
        private string _INFOCUBE;
        
        private string _SELECTOR_VERSION;
        
        /// <summary>
        /// The fields lie back to back with no gaps. CHANM covers positions 0 to 29, VARTYP sits at
        /// 30, the five one-character flags sit at 31 to 35, INFOCUBE covers 36 to 65 and
        /// SELECTOR_VERSION covers 66 to 67. That adds up to the structure Length of 68, so
        /// resizing one field means shifting every later Offset and the total.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("CHANM")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="CHANM", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string CHANM {
            get {
                return this._CHANM;
            }
            set {
                this._CHANM = value;
            }
        }
        
        /// <summary>
        /// VARTYP has the type RFCTYPE_NUM but is held as a string, so leading zeros in the digit
        /// text are kept. Nothing here checks that only digits are set.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VARTYP")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="VARTYP", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=30, Offset2=60)]
        public string VARTYP {
            get {
                return this._VARTYP;
            }
            set {
                this._VARTYP = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("VALUEVARS")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="VALUEVARS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        public string VALUEVARS {
            get {
                return this._VALUEVARS;
            }
            set {
                this._VALUEVARS = value;
            }
        }
        
        /// <summary>
        /// These two attributes are listed in the opposite order from the neighbouring properties.
        /// C# gives attribute order no meaning, so this has no effect.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="HNODEVARS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
        [System.Xml.Serialization.XmlElementAttribute("HNODEVARS")]
        public string HNODEVARS {
            get {
                return this._HNODEVARS;
            }
            set {
                this._HNODEVARS = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("HIERVARS")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="HIERVARS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=33, Offset2=66)]
        public string HIERVARS {
            get {
                return this._HIERVARS;
            }
            set {
                this._HIERVARS = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("VERSVARS")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="VERSVARS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=34, Offset2=68)]
        public string VERSVARS {
            get {
                return this._VERSVARS;
            }
            set {
                this._VERSVARS = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("DATEVARS")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="DATEVARS", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=35, Offset2=70)]
        public string DATEVARS {
            get {
                return this._DATEVARS;
            }
            set {
                this._DATEVARS = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("INFOCUBE")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="INFOCUBE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=36, Offset2=72)]
        public string INFOCUBE {
            get {
                return this._INFOCUBE;
            }
            set {
                this._INFOCUBE = value;
            }
        }
        
        /// <summary>
        /// The XML element name is not the property name. XmlSerializer writes and reads this exact
        /// string, so changing it breaks existing XML that uses it.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("SELECTOR_--5fVERSION")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="SELECTOR_VERSION", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=66, Offset2=132)]
        public string SELECTOR_VERSION {
            get {
                return this._SELECTOR_VERSION;
            }
            set {
                this._SELECTOR_VERSION = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_IPAR_VAR_GETTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_IPAR_VAR_GETTable : global::SAP.Connector.SAPTable {

        /// <summary>
        /// Tells the SAPTable base the row type without needing an instance. It has to agree with
        /// CreateNewRow and with the cast in the indexer.
        /// </summary>
        public override Type GetElementType()
        {
            return typeof(RSZX_IPAR_VAR_GET);
        }

        public override object CreateNewRow()
        {
            return new RSZX_IPAR_VAR_GET();
        }

        /// <summary>
        /// The getter casts whatever is stored, so an object of another type placed in List through
        /// the base class throws InvalidCastException here.
        /// </summary>
        public RSZX_IPAR_VAR_GET this[int index]
        {
            get {
            return (RSZX_IPAR_VAR_GET) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        /// Returns the index that List.Add reports for the new row. Nothing here rejects duplicates
        /// or null.
        /// </summary>
        public int Add(RSZX_IPAR_VAR_GET value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_IPAR_VAR_GET value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_IPAR_VAR_GET value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_IPAR_VAR_GET value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSZX_IPAR_VAR_GET value)
        {
            List.Remove(value);
        }
        
        /// <summary>
        /// Delegates to the table's non-generic ICollection.CopyTo, so any range or type checks
        /// happen there.
        /// </summary>
        public void CopyTo(RSZX_IPAR_VAR_GET[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
