/*
 * Holds the RRX_MESG message structure as nine string properties over a 378-character record, and
 * RRX_MESGTable as a typed list of them on SAPTable. Attributes give each property's place in the
 * RFC record and its XML element name. The table class only supplies its row type and casts
 * elements back.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    /// Offsets run without gaps: ZEILE at 0 (22), MSGTY at 22 (1), TEXT at 23 (132), ARBGB at 155
    /// (20), TXTNR at 175 (3), then MSGV1 to MSGV4 at 178, 228, 278 and 328, each 50 long, ending
    /// at 378. Offset2 and Length2 are double, giving 756.
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName = "RRX_MESG", Length = 378, Length2 = 756)]
    public class RRX_MESG : SAPStructure
    {
        /// <summary>
        /// All start null; the setters store values as given, with no trimming or length check.
        /// </summary>
        private string _ZEILE;
        private string _MSGTY;
        private string _TEXT;
        private string _ARBGB;
        private string _TXTNR;
        private string _MSGV1;
        private string _MSGV2;
        private string _MSGV3;
        private string _MSGV4;

        [XmlElementAttribute("ZEILE")]
        [RfcFieldAttribute(AbapName = "ZEILE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 22, Length2 = 44, Offset = 0, Offset2 = 0)]
        public string ZEILE
        {
            get
            {
                return _ZEILE;
            }
            set
            {
                _ZEILE = value;
            }
        }

        [XmlElementAttribute("MSGTY")]
        [RfcFieldAttribute(AbapName = "MSGTY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 22, Offset2 = 44)]
        public string MSGTY
        {
            get
            {
                return _MSGTY;
            }
            set
            {
                _MSGTY = value;
            }
        }

        /// <summary>
        /// At 132 characters this is the widest field in the record.
        /// </summary>
        [XmlElementAttribute("TEXT")]
        [RfcFieldAttribute(AbapName = "TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 132, Length2 = 264, Offset = 23, Offset2 = 46)]
        public string TEXT
        {
            get
            {
                return _TEXT;
            }
            set
            {
                _TEXT = value;
            }
        }

        [XmlElementAttribute("ARBGB")]
        [RfcFieldAttribute(AbapName = "ARBGB", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 20, Length2 = 40, Offset = 155, Offset2 = 310)]
        public string ARBGB
        {
            get
            {
                return _ARBGB;
            }
            set
            {
                _ARBGB = value;
            }
        }

        [XmlElementAttribute("TXTNR")]
        [RfcFieldAttribute(AbapName = "TXTNR", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 175, Offset2 = 350)]
        public string TXTNR
        {
            get
            {
                return _TXTNR;
            }
            set
            {
                _TXTNR = value;
            }
        }

        /// <summary>
        /// MSGV1 to MSGV4 share one shape, 50 characters each, spaced 50 apart from 178.
        /// </summary>
        [XmlElementAttribute("MSGV1")]
        [RfcFieldAttribute(AbapName = "MSGV1", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 178, Offset2 = 356)]
        public string MSGV1
        {
            get
            {
                return _MSGV1;
            }
            set
            {
                _MSGV1 = value;
            }
        }

        [XmlElementAttribute("MSGV2")]
        [RfcFieldAttribute(AbapName = "MSGV2", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 228, Offset2 = 456)]
        public string MSGV2
        {
            get
            {
                return _MSGV2;
            }
            set
            {
                _MSGV2 = value;
            }
        }

        [XmlElementAttribute("MSGV3")]
        [RfcFieldAttribute(AbapName = "MSGV3", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 278, Offset2 = 556)]
        public string MSGV3
        {
            get
            {
                return _MSGV3;
            }
            set
            {
                _MSGV3 = value;
            }
        }

        [XmlElementAttribute("MSGV4")]
        [RfcFieldAttribute(AbapName = "MSGV4", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 50, Length2 = 100, Offset = 328, Offset2 = 656)]
        public string MSGV4
        {
            get
            {
                return _MSGV4;
            }
            set
            {
                _MSGV4 = value;
            }
        }


    }

    /// <summary>
    /// Typed collection of RRX_MESG rows; CreateNewRow and GetElementType let the base build rows
    /// of this type.
    /// </summary>
    [Serializable]
    public class RRX_MESGTable : SAPTable
    {
        public override Type GetElementType()
        {
            return typeof(RRX_MESG);
        }

        public override object CreateNewRow()
        {
            return new RRX_MESG();
        }

        /// <summary>
        /// The cast back to RRX_MESG holds for rows added through the typed members here.
        /// </summary>
        public RRX_MESG this[int index]
        {
            get
            {
                return (RRX_MESG)List[index];
            }
            set
            {
                List[index] = value;
            }
        }


        /// <summary>
        /// Returns the index the row was stored at.
        /// </summary>
        public int Add(RRX_MESG value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RRX_MESG value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RRX_MESG value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RRX_MESG value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Removes the first matching row, found by the same equality as IndexOf.
        /// </summary>
        public void Remove(RRX_MESG value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// The array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RRX_MESG[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }

}
