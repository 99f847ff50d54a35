/*
 * Defines the RRX_MEM structure as string properties laid out over a 317-character record,
 * together with RRX_MEMTable, a typed list of those rows built on SAPTable. Each property carries
 * its ABAP name, RFC type, length and offset for the RFC record and an element name for XML. The
 * table class supplies its base with the row type and new empty rows, and casts elements back on
 * read.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    /// Fields run contiguously from 0 to 317: CHAVL at 30 and CHAVLTXT at 90 are each 60 long, and
    /// BASED_ON_TEXT at 257 plus 60 ends at 317, the Length; the second figures are twice each,
    /// ending at 634.
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName = "RRX_MEM", Length = 317, Length2 = 634)]
    public class RRX_MEM : SAPStructure
    {
        /// <summary>
        /// All values are kept as strings, the NUM field POSIT included, and start as null.
        /// </summary>
        private string _IOBJNM;
        private string _CHAVL;
        private string _CHAVLTXT;
        private string _POSIT;
        private string _HIDDEN;
        private string _MEM_TYPE;
        private string _PARENT;
        private string _DRILLSTATE;
        private string _HASDEFAULTDOCU;
        private string _BASED_ON_TLOGO;
        private string _BASED_ON_OBJNM;
        private string _BASED_ON_COMPID;
        private string _BASED_ON_TEXT;

        [XmlElementAttribute("IOBJNM")]
        [RfcFieldAttribute(AbapName = "IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
        public string IOBJNM
        {
            get
            {
                return _IOBJNM;
            }
            set
            {
                _IOBJNM = value;
            }
        }

        [XmlElementAttribute("CHAVL")]
        [RfcFieldAttribute(AbapName = "CHAVL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 30, Offset2 = 60)]
        public string CHAVL
        {
            get
            {
                return _CHAVL;
            }
            set
            {
                _CHAVL = value;
            }
        }

        [XmlElementAttribute("CHAVLTXT")]
        [RfcFieldAttribute(AbapName = "CHAVLTXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 90, Offset2 = 180)]
        public string CHAVLTXT
        {
            get
            {
                return _CHAVLTXT;
            }
            set
            {
                _CHAVLTXT = value;
            }
        }

        /// <summary>
        /// Four-digit NUM field at 150, kept as a string so leading zeros survive.
        /// </summary>
        [XmlElementAttribute("POSIT")]
        [RfcFieldAttribute(AbapName = "POSIT", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 150, Offset2 = 300)]
        public string POSIT
        {
            get
            {
                return _POSIT;
            }
            set
            {
                _POSIT = value;
            }
        }

        [XmlElementAttribute("HIDDEN")]
        [RfcFieldAttribute(AbapName = "HIDDEN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 154, Offset2 = 308)]
        public string HIDDEN
        {
            get
            {
                return _HIDDEN;
            }
            set
            {
                _HIDDEN = value;
            }
        }

        /// <summary>
        /// The XML element name here is not the plain property name; XmlSerializer reads and writes
        /// exactly the spelling in the attribute, so XML made with one spelling won't map back
        /// under another. The RFC side still uses the ABAP name MEM_TYPE.
        /// </summary>
        [XmlElementAttribute("MEM_--5fTYPE")]
        [RfcFieldAttribute(AbapName = "MEM_TYPE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 155, Offset2 = 310)]
        public string MEM_TYPE
        {
            get
            {
                return _MEM_TYPE;
            }
            set
            {
                _MEM_TYPE = value;
            }
        }

        [XmlElementAttribute("PARENT")]
        [RfcFieldAttribute(AbapName = "PARENT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 156, Offset2 = 312)]
        public string PARENT
        {
            get
            {
                return _PARENT;
            }
            set
            {
                _PARENT = value;
            }
        }

        [XmlElementAttribute("DRILLSTATE")]
        [RfcFieldAttribute(AbapName = "DRILLSTATE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 181, Offset2 = 362)]
        public string DRILLSTATE
        {
            get
            {
                return _DRILLSTATE;
            }
            set
            {
                _DRILLSTATE = value;
            }
        }

        [XmlElementAttribute("HASDEFAULTDOCU")]
        [RfcFieldAttribute(AbapName = "HASDEFAULTDOCU", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 182, Offset2 = 364)]
        public string HASDEFAULTDOCU
        {
            get
            {
                return _HASDEFAULTDOCU;
            }
            set
            {
                _HASDEFAULTDOCU = value;
            }
        }

        /// <summary>
        /// The four BASED_ON fields use the same kind of XML name as MEM_TYPE and together fill
        /// offsets 183 to 316.
        /// </summary>
        [XmlElementAttribute("BASED_--5fON_--5fTLOGO")]
        [RfcFieldAttribute(AbapName = "BASED_ON_TLOGO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 183, Offset2 = 366)]
        public string BASED_ON_TLOGO
        {
            get
            {
                return _BASED_ON_TLOGO;
            }
            set
            {
                _BASED_ON_TLOGO = value;
            }
        }

        [XmlElementAttribute("BASED_--5fON_--5fOBJNM")]
        [RfcFieldAttribute(AbapName = "BASED_ON_OBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 40, Length2 = 80, Offset = 187, Offset2 = 374)]
        public string BASED_ON_OBJNM
        {
            get
            {
                return _BASED_ON_OBJNM;
            }
            set
            {
                _BASED_ON_OBJNM = value;
            }
        }

        [XmlElementAttribute("BASED_--5fON_--5fCOMPID")]
        [RfcFieldAttribute(AbapName = "BASED_ON_COMPID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 227, Offset2 = 454)]
        public string BASED_ON_COMPID
        {
            get
            {
                return _BASED_ON_COMPID;
            }
            set
            {
                _BASED_ON_COMPID = value;
            }
        }

        [XmlElementAttribute("BASED_--5fON_--5fTEXT")]
        [RfcFieldAttribute(AbapName = "BASED_ON_TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 257, Offset2 = 514)]
        public string BASED_ON_TEXT
        {
            get
            {
                return _BASED_ON_TEXT;
            }
            set
            {
                _BASED_ON_TEXT = value;
            }
        }


    }

    /// <summary>
    /// Typed collection of RRX_MEM rows on SAPTable, built the same way as RRX_FACTable.
    /// </summary>
    [Serializable]
    public class RRX_MEMTable : SAPTable
    {
        public override Type GetElementType()
        {
            return typeof(RRX_MEM);
        }

        /// <summary>
        /// Gives the base a new RRX_MEM whose properties are all null.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RRX_MEM();
        }

        /// <summary>
        /// The cast back to RRX_MEM holds for rows put in through the typed members here.
        /// </summary>
        public RRX_MEM this[int index]
        {
            get
            {
                return (RRX_MEM)List[index];
            }
            set
            {
                List[index] = value;
            }
        }


        /// <summary>
        /// Returns the index the row was stored at.
        /// </summary>
        public int Add(RRX_MEM value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RRX_MEM value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when no element matches.
        /// </summary>
        public int IndexOf(RRX_MEM value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RRX_MEM value)
        {
            return List.Contains(value);
        }

        public void Remove(RRX_MEM value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// The array needs room for every row from index onward.
        /// </summary>
        public void CopyTo(RRX_MEM[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }

}
