/*
 * Describes one row of the RRX_FAC remote-function structure as a class whose string properties
 * are bound to fixed character slots through RfcFieldAttribute, plus RRX_FACTable, a typed list of
 * such rows. The attribute offsets and lengths say where each property sits in the flat record
 * exchanged over RFC, and the XmlElement names give its element name in XML form. RRX_FACTable
 * tells its SAPTable base which row type it holds through GetElementType and CreateNewRow, and
 * wraps the base List with typed access. Neither class does more than store and return values.
 */
using System;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX0
{
    /// <summary>
    /// The record is 727 characters long, and for every field Offset2 and Length2 are exactly twice
    /// Offset and Length, which fits a layout of two bytes per character (1454 in all). Fields
    /// follow each other with no gaps: each Offset equals the previous Offset plus its Length, e.g.
    /// ELTUID at 0 with length 25 puts IOBJNM at 25. Adding, removing or resizing a field means
    /// shifting every later Offset and Offset2 and both totals.
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName = "RRX_FAC", Length = 727, Length2 = 1454)]
    public class RRX_FAC : SAPStructure
    {
        /// <summary>
        /// Backing fields for the properties below; all are strings, the NUM-typed ones included,
        /// and each is null until assigned.
        /// </summary>
        private string _ELTUID;
        private string _IOBJNM;
        private string _ATTRINM;
        private string _TERM;
        private string _FACTOR;
        private string _FACTORTYPE;
        private string _SELOPTLINE;
        private string _SIGN;
        private string _OPT;
        private string _LOW;
        private string _HIGH;
        private string _LOWEXT;
        private string _HIGHEXT;
        private string _LOWFLAG;
        private string _SHIFTLOW;
        private string _HIGHFLAG;
        private string _SHIFTHIGH;
        private string _LOWTXTLG;
        private string _HIGHTXTLG;
        private string _WAERS;
        private string _MEEHT;
        private string _HIENM;
        private string _HIENMFLAG;
        private string _HIETXTLG;
        private string _VERSION;
        private string _VERSIONFLAG;
        private string _DATETO;
        private string _DATETOFLAG;
        private string _DATETOEXT;
        private string _CHAPRSNT;
        private string _ALERTLEVEL;

        /// <summary>
        /// First field, 25 characters at offset 0. Like every property in this class, the getter
        /// and setter only pass the backing field through, with no trimming, padding or length
        /// check.
        /// </summary>
        [XmlElementAttribute("ELTUID")]
        [RfcFieldAttribute(AbapName = "ELTUID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
        public string ELTUID
        {
            get
            {
                return _ELTUID;
            }
            set
            {
                _ELTUID = value;
            }
        }

        /// <summary>
        /// 30 characters at 25, so it ends at 55 where ATTRINM begins.
        /// </summary>
        [XmlElementAttribute("IOBJNM")]
        [RfcFieldAttribute(AbapName = "IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 25, Offset2 = 50)]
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

        [XmlElementAttribute("ATTRINM")]
        [RfcFieldAttribute(AbapName = "ATTRINM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 55, Offset2 = 110)]
        public string ATTRINM
        {
            get
            {
                return _ATTRINM;
            }
            set
            {
                _ATTRINM = value;
            }
        }

        /// <summary>
        /// RFCTYPE_NUM fields such as this one are digit-only character fields in ABAP, so they
        /// stay strings here, which keeps leading zeros; TERM spans offsets 85 to 88.
        /// </summary>
        [XmlElementAttribute("TERM")]
        [RfcFieldAttribute(AbapName = "TERM", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 85, Offset2 = 170)]
        public string TERM
        {
            get
            {
                return _TERM;
            }
            set
            {
                _TERM = value;
            }
        }

        /// <summary>
        /// Another 4-digit NUM field, at 89, directly after TERM (85 + 4).
        /// </summary>
        [XmlElementAttribute("FACTOR")]
        [RfcFieldAttribute(AbapName = "FACTOR", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 89, Offset2 = 178)]
        public string FACTOR
        {
            get
            {
                return _FACTOR;
            }
            set
            {
                _FACTOR = value;
            }
        }

        /// <summary>
        /// Single-digit NUM field at 93.
        /// </summary>
        [XmlElementAttribute("FACTORTYPE")]
        [RfcFieldAttribute(AbapName = "FACTORTYPE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 93, Offset2 = 186)]
        public string FACTORTYPE
        {
            get
            {
                return _FACTORTYPE;
            }
            set
            {
                _FACTORTYPE = value;
            }
        }

        /// <summary>
        /// 4-digit NUM field at 94; it ends at 98 where SIGN starts.
        /// </summary>
        [XmlElementAttribute("SELOPTLINE")]
        [RfcFieldAttribute(AbapName = "SELOPTLINE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 94, Offset2 = 188)]
        public string SELOPTLINE
        {
            get
            {
                return _SELOPTLINE;
            }
            set
            {
                _SELOPTLINE = value;
            }
        }

        /// <summary>
        /// SIGN (1), OPT (2), LOW (60) and HIGH (60) sit back to back from offset 98 to 220, so
        /// resizing one of them moves the offsets of all that follow.
        /// </summary>
        [XmlElementAttribute("SIGN")]
        [RfcFieldAttribute(AbapName = "SIGN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 98, Offset2 = 196)]
        public string SIGN
        {
            get
            {
                return _SIGN;
            }
            set
            {
                _SIGN = value;
            }
        }

        [XmlElementAttribute("OPT")]
        [RfcFieldAttribute(AbapName = "OPT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 2, Length2 = 4, Offset = 99, Offset2 = 198)]
        public string OPT
        {
            get
            {
                return _OPT;
            }
            set
            {
                _OPT = value;
            }
        }

        [XmlElementAttribute("LOW")]
        [RfcFieldAttribute(AbapName = "LOW", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 101, Offset2 = 202)]
        public string LOW
        {
            get
            {
                return _LOW;
            }
            set
            {
                _LOW = value;
            }
        }

        [XmlElementAttribute("HIGH")]
        [RfcFieldAttribute(AbapName = "HIGH", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 161, Offset2 = 322)]
        public string HIGH
        {
            get
            {
                return _HIGH;
            }
            set
            {
                _HIGH = value;
            }
        }

        /// <summary>
        /// 70 characters, wider than LOW's 60; starts at 221, right after HIGH (161 + 60).
        /// </summary>
        [XmlElementAttribute("LOWEXT")]
        [RfcFieldAttribute(AbapName = "LOWEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 70, Length2 = 140, Offset = 221, Offset2 = 442)]
        public string LOWEXT
        {
            get
            {
                return _LOWEXT;
            }
            set
            {
                _LOWEXT = value;
            }
        }

        [XmlElementAttribute("HIGHEXT")]
        [RfcFieldAttribute(AbapName = "HIGHEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 70, Length2 = 140, Offset = 291, Offset2 = 582)]
        public string HIGHEXT
        {
            get
            {
                return _HIGHEXT;
            }
            set
            {
                _HIGHEXT = value;
            }
        }

        /// <summary>
        /// One-digit NUM field at 361, directly after HIGHEXT ends (291 + 70).
        /// </summary>
        [XmlElementAttribute("LOWFLAG")]
        [RfcFieldAttribute(AbapName = "LOWFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 361, Offset2 = 722)]
        public string LOWFLAG
        {
            get
            {
                return _LOWFLAG;
            }
            set
            {
                _LOWFLAG = value;
            }
        }

        [XmlElementAttribute("SHIFTLOW")]
        [RfcFieldAttribute(AbapName = "SHIFTLOW", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 362, Offset2 = 724)]
        public string SHIFTLOW
        {
            get
            {
                return _SHIFTLOW;
            }
            set
            {
                _SHIFTLOW = value;
            }
        }

        /// <summary>
        /// Same one-digit NUM shape as LOWFLAG, at 372 after SHIFTLOW's 10 characters.
        /// </summary>
        [XmlElementAttribute("HIGHFLAG")]
        [RfcFieldAttribute(AbapName = "HIGHFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 372, Offset2 = 744)]
        public string HIGHFLAG
        {
            get
            {
                return _HIGHFLAG;
            }
            set
            {
                _HIGHFLAG = value;
            }
        }

        [XmlElementAttribute("SHIFTHIGH")]
        [RfcFieldAttribute(AbapName = "SHIFTHIGH", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 373, Offset2 = 746)]
        public string SHIFTHIGH
        {
            get
            {
                return _SHIFTHIGH;
            }
            set
            {
                _SHIFTHIGH = value;
            }
        }

        [XmlElementAttribute("LOWTXTLG")]
        [RfcFieldAttribute(AbapName = "LOWTXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 383, Offset2 = 766)]
        public string LOWTXTLG
        {
            get
            {
                return _LOWTXTLG;
            }
            set
            {
                _LOWTXTLG = value;
            }
        }

        [XmlElementAttribute("HIGHTXTLG")]
        [RfcFieldAttribute(AbapName = "HIGHTXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 443, Offset2 = 886)]
        public string HIGHTXTLG
        {
            get
            {
                return _HIGHTXTLG;
            }
            set
            {
                _HIGHTXTLG = value;
            }
        }

        /// <summary>
        /// 5 characters at 503; MEEHT follows with 3 characters at 508.
        /// </summary>
        [XmlElementAttribute("WAERS")]
        [RfcFieldAttribute(AbapName = "WAERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 5, Length2 = 10, Offset = 503, Offset2 = 1006)]
        public string WAERS
        {
            get
            {
                return _WAERS;
            }
            set
            {
                _WAERS = value;
            }
        }

        [XmlElementAttribute("MEEHT")]
        [RfcFieldAttribute(AbapName = "MEEHT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 508, Offset2 = 1016)]
        public string MEEHT
        {
            get
            {
                return _MEEHT;
            }
            set
            {
                _MEEHT = value;
            }
        }

        /// <summary>
        /// 30 characters at 511, followed by the one-digit HIENMFLAG at 541.
        /// </summary>
        [XmlElementAttribute("HIENM")]
        [RfcFieldAttribute(AbapName = "HIENM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 511, Offset2 = 1022)]
        public string HIENM
        {
            get
            {
                return _HIENM;
            }
            set
            {
                _HIENM = value;
            }
        }

        [XmlElementAttribute("HIENMFLAG")]
        [RfcFieldAttribute(AbapName = "HIENMFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 541, Offset2 = 1082)]
        public string HIENMFLAG
        {
            get
            {
                return _HIENMFLAG;
            }
            set
            {
                _HIENMFLAG = value;
            }
        }

        [XmlElementAttribute("HIETXTLG")]
        [RfcFieldAttribute(AbapName = "HIETXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 542, Offset2 = 1084)]
        public string HIETXTLG
        {
            get
            {
                return _HIETXTLG;
            }
            set
            {
                _HIETXTLG = value;
            }
        }

        [XmlElementAttribute("VERSION")]
        [RfcFieldAttribute(AbapName = "VERSION", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 602, Offset2 = 1204)]
        public string VERSION
        {
            get
            {
                return _VERSION;
            }
            set
            {
                _VERSION = value;
            }
        }

        [XmlElementAttribute("VERSIONFLAG")]
        [RfcFieldAttribute(AbapName = "VERSIONFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 627, Offset2 = 1254)]
        public string VERSIONFLAG
        {
            get
            {
                return _VERSIONFLAG;
            }
            set
            {
                _VERSIONFLAG = value;
            }
        }

        /// <summary>
        /// Declared RFCTYPE_CHAR of 25 characters, not as a date type, so its text passes through
        /// as given.
        /// </summary>
        [XmlElementAttribute("DATETO")]
        [RfcFieldAttribute(AbapName = "DATETO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 628, Offset2 = 1256)]
        public string DATETO
        {
            get
            {
                return _DATETO;
            }
            set
            {
                _DATETO = value;
            }
        }

        [XmlElementAttribute("DATETOFLAG")]
        [RfcFieldAttribute(AbapName = "DATETOFLAG", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 653, Offset2 = 1306)]
        public string DATETOFLAG
        {
            get
            {
                return _DATETOFLAG;
            }
            set
            {
                _DATETOFLAG = value;
            }
        }

        [XmlElementAttribute("DATETOEXT")]
        [RfcFieldAttribute(AbapName = "DATETOEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 70, Length2 = 140, Offset = 654, Offset2 = 1308)]
        public string DATETOEXT
        {
            get
            {
                return _DATETOEXT;
            }
            set
            {
                _DATETOEXT = value;
            }
        }

        /// <summary>
        /// One character at 724, after DATETOEXT (654 + 70).
        /// </summary>
        [XmlElementAttribute("CHAPRSNT")]
        [RfcFieldAttribute(AbapName = "CHAPRSNT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 724, Offset2 = 1448)]
        public string CHAPRSNT
        {
            get
            {
                return _CHAPRSNT;
            }
            set
            {
                _CHAPRSNT = value;
            }
        }

        /// <summary>
        /// Last field: a 2-digit NUM at offset 725 that ends at 727, the structure's Length;
        /// Offset2 1450 plus Length2 4 likewise gives 1454.
        /// </summary>
        [XmlElementAttribute("ALERTLEVEL")]
        [RfcFieldAttribute(AbapName = "ALERTLEVEL", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 725, Offset2 = 1450)]
        public string ALERTLEVEL
        {
            get
            {
                return _ALERTLEVEL;
            }
            set
            {
                _ALERTLEVEL = value;
            }
        }


    }

    /// <summary>
    /// Typed collection of RRX_FAC rows on top of SAPTable; the two overrides tell the base which
    /// row type it holds and how to make an empty one.
    /// </summary>
    [Serializable]
    public class RRX_FACTable : SAPTable
    {
        /// <summary>
        /// Returns the row type for the base class to use.
        /// </summary>
        public override Type GetElementType()
        {
            return typeof(RRX_FAC);
        }

        /// <summary>
        /// Returns a fresh RRX_FAC whose properties are all null; the return type is object because
        /// the base signature is untyped.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RRX_FAC();
        }

        /// <summary>
        /// Casts the stored element back to RRX_FAC; the typed Add, Insert and this setter only put
        /// RRX_FAC values in, so the cast holds for rows added through them.
        /// </summary>
        public RRX_FAC this[int index]
        {
            get
            {
                return (RRX_FAC)List[index];
            }
            set
            {
                List[index] = value;
            }
        }


        /// <summary>
        /// Returns the index the row was stored at, as List.Add reports it.
        /// </summary>
        public int Add(RRX_FAC value)
        {
            return List.Add(value);
        }

        /// <summary>
        /// Places the row at index and moves later rows up by one; index may range from 0 to the
        /// current count, where it appends.
        /// </summary>
        public void Insert(int index, RRX_FAC value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when no element matches, per IList.IndexOf.
        /// </summary>
        public int IndexOf(RRX_FAC value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Uses the same equality as IndexOf.
        /// </summary>
        public bool Contains(RRX_FAC value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Removes the first matching row, found by the same equality as IndexOf.
        /// </summary>
        public void Remove(RRX_FAC value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// Copies all rows into array starting at index; the array needs room for every row from
        /// that position.
        /// </summary>
        public void CopyTo(RRX_FAC[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }

}
