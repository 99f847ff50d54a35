/*
 * Pairs a 10-digit ID with a 60-character VALUE in the RRX_PROPERTIES structure, and provides
 * RRX_PROPERTIESTable as a typed list of such pairs on SAPTable.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    /// ID fills offsets 0 to 9 and VALUE 10 to 69, for the 70-character Length; the doubled figures
    /// give 140.
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName = "RRX_PROPERTIES", Length = 70, Length2 = 140)]
    public class RRX_PROPERTIES : SAPStructure
    {
        private string _ID;
        private string _VALUE;

        /// <summary>
        /// NUM field kept as a string, so an ID such as 0000000042 keeps its leading zeros.
        /// </summary>
        [XmlElementAttribute("ID")]
        [RfcFieldAttribute(AbapName = "ID", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 10, Length2 = 20, Offset = 0, Offset2 = 0)]
        public string ID
        {
            get
            {
                return _ID;
            }
            set
            {
                _ID = value;
            }
        }

        [XmlElementAttribute("VALUE")]
        [RfcFieldAttribute(AbapName = "VALUE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 10, Offset2 = 20)]
        public string VALUE
        {
            get
            {
                return _VALUE;
            }
            set
            {
                _VALUE = value;
            }
        }


    }

    /// <summary>
    /// Supplies RRX_PROPERTIES to the base as the row type and as the new empty row, and casts
    /// elements back on typed reads.
    /// </summary>
    [Serializable]
    public class RRX_PROPERTIESTable : SAPTable
    {
        public override Type GetElementType()
        {
            return typeof(RRX_PROPERTIES);
        }

        public override object CreateNewRow()
        {
            return new RRX_PROPERTIES();
        }

        public RRX_PROPERTIES this[int index]
        {
            get
            {
                return (RRX_PROPERTIES)List[index];
            }
            set
            {
                List[index] = value;
            }
        }


        public int Add(RRX_PROPERTIES value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RRX_PROPERTIES value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when no element matches.
        /// </summary>
        public int IndexOf(RRX_PROPERTIES value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RRX_PROPERTIES value)
        {
            return List.Contains(value);
        }

        public void Remove(RRX_PROPERTIES value)
        {
            List.Remove(value);
        }

        public void CopyTo(RRX_PROPERTIES[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }

}
