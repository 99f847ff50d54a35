/*
 * Maps one row of a 177-character RFC structure onto thirteen string properties, and provides a
 * typed list of such rows. Every field uses the type RFCTYPE_CHAR, including the five
 * one-character fields at the end. Any meaning those fields carry is left to the caller, because
 * the class stores only strings. The connector reads the positions from RfcFieldAttribute, and
 * XmlSerializer reads the element names from XmlElementAttribute. Only DISABLED_ICONID has an
 * element name that differs from its property name. The table class gives SAPTable the row type
 * and the factory, and casts stored objects back to RSZX_RRI_TREECONTENT when they are read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_RRI_TREECONTENT.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_RRI_TREECONTENT", Length=177, Length2=354)]
    public class RSZX_RRI_TREECONTENT : global::SAP.Connector.SAPStructure {
        
        /// <summary>
        /// Backing fields are plain strings with no defaults, so a new row has every field null.
        /// </summary>
        private string _ICONID;
        
        private string _DISABLED_ICONID;
        
        private string _RBKEY;
        
        private string _RELKEY;
        
        private string _RECEIVER;
        
        private string _TYPE;
        
        private string _TECHNAME;
        
        private string _TEXT;
        
        private string _HIDDEN;
        
        private string _DISABLED;
        
        private string _ISFOLDER;
        
        private string _EXPANDED;
        
        private string _EXPANDER;
        
        /// <summary>
        /// ICONID covers positions 0 to 9 and DISABLED_ICONID covers 10 to 19. Both are 10
        /// characters wide, so an icon value fits either field.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ICONID")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="ICONID", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=0, Offset2=0)]
        public string ICONID {
            get {
                return this._ICONID;
            }
            set {
                this._ICONID = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="DISABLED_ICONID", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=10, Offset2=20)]
        [System.Xml.Serialization.XmlElementAttribute("DISABLED_--5fICONID")]
        public string DISABLED_ICONID {
            get {
                return this._DISABLED_ICONID;
            }
            set {
                this._DISABLED_ICONID = value;
            }
        }
        
        /// <summary>
        /// RBKEY and RELKEY are both 12 characters, at 20 to 31 and 32 to 43. Because the widths
        /// are equal, a value copied from one to the other fits.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="RBKEY", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=20, Offset2=40)]
        [System.Xml.Serialization.XmlElementAttribute("RBKEY")]
        public string RBKEY {
            get {
                return this._RBKEY;
            }
            set {
                this._RBKEY = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="RELKEY", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=32, Offset2=64)]
        [System.Xml.Serialization.XmlElementAttribute("RELKEY")]
        public string RELKEY {
            get {
                return this._RELKEY;
            }
            set {
                this._RELKEY = value;
            }
        }
        
        /// <summary>
        /// RECEIVER covers 44 to 51, TYPE is the single character at 52, and TECHNAME covers 53 to
        /// 112. Each Offset is the previous Offset plus its Length, for example 44 + 8 = 52.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("RECEIVER")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="RECEIVER", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=44, Offset2=88)]
        public string RECEIVER {
            get {
                return this._RECEIVER;
            }
            set {
                this._RECEIVER = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("TYPE")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="TYPE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=52, Offset2=104)]
        public string TYPE {
            get {
                return this._TYPE;
            }
            set {
                this._TYPE = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("TECHNAME")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="TECHNAME", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=53, Offset2=106)]
        public string TECHNAME {
            get {
                return this._TECHNAME;
            }
            set {
                this._TECHNAME = value;
            }
        }
        
        /// <summary>
        /// TEXT is 59 characters wide, not 60. It covers 113 to 171, and that is why HIDDEN starts
        /// at 172 rather than 173.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="TEXT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=59, Length2=118, Offset=113, Offset2=226)]
        [System.Xml.Serialization.XmlElementAttribute("TEXT")]
        public string TEXT {
            get {
                return this._TEXT;
            }
            set {
                this._TEXT = value;
            }
        }
        
        /// <summary>
        /// HIDDEN, DISABLED, ISFOLDER, EXPANDED and EXPANDER take one position each, at 172 to 176.
        /// The last ends at 176, which gives the structure Length of 177.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="HIDDEN", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=172, Offset2=344)]
        [System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
        public string HIDDEN {
            get {
                return this._HIDDEN;
            }
            set {
                this._HIDDEN = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("DISABLED")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="DISABLED", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=173, Offset2=346)]
        public string DISABLED {
            get {
                return this._DISABLED;
            }
            set {
                this._DISABLED = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="ISFOLDER", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=174, Offset2=348)]
        [System.Xml.Serialization.XmlElementAttribute("ISFOLDER")]
        public string ISFOLDER {
            get {
                return this._ISFOLDER;
            }
            set {
                this._ISFOLDER = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("EXPANDED")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="EXPANDED", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=175, Offset2=350)]
        public string EXPANDED {
            get {
                return this._EXPANDED;
            }
            set {
                this._EXPANDED = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="EXPANDER", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=176, Offset2=352)]
        [System.Xml.Serialization.XmlElementAttribute("EXPANDER")]
        public string EXPANDER {
            get {
                return this._EXPANDER;
            }
            set {
                this._EXPANDER = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_RRI_TREECONTENTTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_RRI_TREECONTENTTable : global::SAP.Connector.SAPTable {

        /// <summary>
        /// Must name the same type that CreateNewRow builds and that the indexer casts to.
        /// </summary>
        public override Type GetElementType()
        {
            return typeof(RSZX_RRI_TREECONTENT);
        }

        public override object CreateNewRow()
        {
            return new RSZX_RRI_TREECONTENT();
        }

        /// <summary>
        /// Index bounds are checked by the inherited List, not here.
        /// </summary>
        public RSZX_RRI_TREECONTENT this[int index]
        {
            get {
            return (RSZX_RRI_TREECONTENT) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_RRI_TREECONTENT value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_RRI_TREECONTENT value)
        {
            List.Insert(index, value);
        }
        
        /// <summary>
        /// Matches rows the way the inherited List does, so a separately built row with equal field
        /// values may not be found.
        /// </summary>
        public int IndexOf(RSZX_RRI_TREECONTENT value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_RRI_TREECONTENT value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSZX_RRI_TREECONTENT value)
        {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies the rows into a typed array through the table's ICollection.CopyTo, starting at
        /// the given array index.
        /// </summary>
        public void CopyTo(RSZX_RRI_TREECONTENT[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
