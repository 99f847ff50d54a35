/*
 * Maps one row of a 150-character RFC structure onto three string properties, and provides a typed
 * list of such rows. The connector attributes fix each field's width and position, and the XML
 * attributes fix its element name. The table class supplies the row type and the row factory to
 * SAPTable and wraps its List with typed members.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_PROP_TEXTS.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_PROP_TEXTS", Length=150, Length2=300)]
    public class RSZX_PROP_TEXTS : global::SAP.Connector.SAPStructure {
        
        private string _PROPID;
        
        private string _PROPTXT;
        
        private string _PROPVALTXT;
        
        /// <summary>
        /// PROPID takes 30 characters at 0 to 29, PROPTXT takes 60 at 30 to 89 and PROPVALTXT takes
        /// 60 at 90 to 149. That matches the structure Length of 150.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PROPID")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="PROPID", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string PROPID {
            get {
                return this._PROPID;
            }
            set {
                this._PROPID = value;
            }
        }
        
        /// <summary>
        /// The setter accepts any string, including null or text longer than 60 characters. Width
        /// is enforced, if at all, outside this class.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PROPTXT")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="PROPTXT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=30, Offset2=60)]
        public string PROPTXT {
            get {
                return this._PROPTXT;
            }
            set {
                this._PROPTXT = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("PROPVALTXT")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="PROPVALTXT", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=90, Offset2=180)]
        public string PROPVALTXT {
            get {
                return this._PROPVALTXT;
            }
            set {
                this._PROPVALTXT = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_PROP_TEXTSTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_PROP_TEXTSTable : global::SAP.Connector.SAPTable {

        public override Type GetElementType()
        {
            return typeof(RSZX_PROP_TEXTS);
        }

        /// <summary>
        /// Each call returns a new row, so rows the base creates never share state.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSZX_PROP_TEXTS();
        }

        public RSZX_PROP_TEXTS this[int index]
        {
            get {
            return (RSZX_PROP_TEXTS) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        /// <summary>
        /// Rows are stored by reference, so changing a row after adding it also changes the row
        /// held in the table.
        /// </summary>
        public int Add(RSZX_PROP_TEXTS value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_PROP_TEXTS value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_PROP_TEXTS value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_PROP_TEXTS value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSZX_PROP_TEXTS value)
        {
            List.Remove(value);
        }
        
        public void CopyTo(RSZX_PROP_TEXTS[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
