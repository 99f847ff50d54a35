/*
 * Maps one row of a 269-character RFC structure onto three string properties, and provides a typed
 * list of such rows. The date and time fields use the connector types RFCTYPE_DATE and
 * RFCTYPE_TIME but are still stored as strings, so callers parse and format them themselves. The
 * table class works like the others: it supplies the row type and factory to SAPTable and casts on
 * read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    ///RSZX_SHAPEFILE_LIST.
    ///</summary>
    [global::System.Serializable()]
    [global::SAP.Connector.RfcStructureAttribute(AbapName="RSZX_SHAPEFILE_LIST", Length=269, Length2=538)]
    public class RSZX_SHAPEFILE_LIST : global::SAP.Connector.SAPStructure {
        
        private string _SHAPEFILE;
        
        private string _LC_DATE;
        
        private string _LC_TIME;
        
        /// <summary>
        /// SHAPEFILE is the widest field in these structures, at 255 characters, covering positions
        /// 0 to 254. LC_DATE follows at 255 and LC_TIME at 263.
        /// </summary>
        [global::SAP.Connector.RfcFieldAttribute(AbapName="SHAPEFILE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=0, Offset2=0)]
        [System.Xml.Serialization.XmlElementAttribute("SHAPEFILE")]
        public string SHAPEFILE {
            get {
                return this._SHAPEFILE;
            }
            set {
                this._SHAPEFILE = value;
            }
        }
        
        /// <summary>
        /// LC_DATE is 8 characters, matching the ABAP date layout YYYYMMDD. For example, 255 + 8 =
        /// 263 is where LC_TIME begins.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LC_--5fDATE")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="LC_DATE", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_DATE, Length=8, Length2=16, Offset=255, Offset2=510)]
        public string LC_DATE {
            get {
                return this._LC_DATE;
            }
            set {
                this._LC_DATE = value;
            }
        }
        
        /// <summary>
        /// LC_TIME is 6 characters, matching the ABAP time layout HHMMSS. It covers 263 to 268, so
        /// 263 + 6 gives the structure Length of 269.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LC_--5fTIME")]
        [global::SAP.Connector.RfcFieldAttribute(AbapName="LC_TIME", RfcType=global::SAP.Connector.RFCTYPE.RFCTYPE_TIME, Length=6, Length2=12, Offset=263, Offset2=526)]
        public string LC_TIME {
            get {
                return this._LC_TIME;
            }
            set {
                this._LC_TIME = value;
            }
        }
    }
    
    /// <summary>
    ///RSZX_SHAPEFILE_LISTTable.
    ///</summary>
    [global::System.Serializable()]
    public class RSZX_SHAPEFILE_LISTTable : global::SAP.Connector.SAPTable {

        /// <summary>
        /// Tells the base class which type each row has. It must stay in step with CreateNewRow.
        /// </summary>
        public override Type GetElementType()
        {
            return typeof(RSZX_SHAPEFILE_LIST);
        }

        public override object CreateNewRow()
        {
            return new RSZX_SHAPEFILE_LIST();
        }

        public RSZX_SHAPEFILE_LIST this[int index]
        {
            get {
            return (RSZX_SHAPEFILE_LIST) this.List[index];
            }
            set {
                this.List[index] = value;
            }
        }
        
        public int Add(RSZX_SHAPEFILE_LIST value)
        {
            return List.Add(value);
        }
        
        public void Insert(int index, RSZX_SHAPEFILE_LIST value)
        {
            List.Insert(index, value);
        }
        
        public int IndexOf(RSZX_SHAPEFILE_LIST value)
        {
            return List.IndexOf(value);
        }
        
        public bool Contains(RSZX_SHAPEFILE_LIST value)
        {
            return List.Contains(value);
        }
        
        public void Remove(RSZX_SHAPEFILE_LIST value)
        {
            List.Remove(value);
        }
        
        /// <summary>
        /// Copies through the table's ICollection.CopyTo into a typed array, starting at index.
        /// </summary>
        public void CopyTo(RSZX_SHAPEFILE_LIST[] array, int index)
        {
            ((global::System.Collections.ICollection) (this)).CopyTo(array, index);
        }
    }
}
