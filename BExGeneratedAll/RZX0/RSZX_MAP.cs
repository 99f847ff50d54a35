/*
 * Maps one row of a 55-character RFC structure onto two string properties, and provides a typed
 * list of such rows built on SAPTable. The element type, the row factory and the indexer cast all
 * name RSZX_MAP, so they must change together.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_MAP.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_MAP", Length=55, Length2=110)]
    public class RSZX_MAP : global::SAP.Connector.SAPStructure {
        
        private string _ELTUID;
        
        private string _MAPNAME;
        
        /// <summary>
        /// ELTUID takes 25 characters at positions 0 to 24 and MAPNAME takes 30 characters at 25 to
        /// 54. Together they fill the structure Length of 55 with no gap.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="ELTUID", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        public string ELTUID {
            get {
                return this._ELTUID;
            }
            set {
                this._ELTUID = value;
            }
        }
        
        [global::SAP.Connector.RfcFieldAttribute(AbapName="MAPNAME", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=25, Offset2=50)]
        [System.Xml.Serialization.XmlElementAttribute("MAPNAME")]
        public string MAPNAME {
            get {
                return this._MAPNAME;
            }
            set {
                this._MAPNAME = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_MAPTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_MAPTable : global::SAP.Connector.SAPTable {

        public override Type GetElementType()
        {
            return typeof(RSZX_MAP);
        }

        /// <summary>
        /// Hands the base class a blank row whose two properties are null until they are set.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSZX_MAP();
        }

        /// <summary>
        /// Reading an entry that is not an RSZX_MAP throws InvalidCastException at the cast.
        /// </summary>
        public RSZX_MAP this[int index]
        {
            get {
            return (RSZX_MAP) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_MAP value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_MAP value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_MAP value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_MAP value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSZX_MAP value)
        {
            List.Remove(value);
        }
        
        /// <summary>
        /// Goes through the ICollection view of the table, so the array must be sized for the rows
        /// from index onward.
        /// </summary>
        public void CopyTo(RSZX_MAP[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
