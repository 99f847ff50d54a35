/*
 * Defines the row type of the message table returned by both calls in BExGeneratedRS_BEX_REPORT,
 * and the typed table that holds those rows. BICS_PROV_MESSAGE lays out nine fields, one INT and
 * eight character fields, each at a fixed offset that is given twice. In the second column every
 * CHAR and NUM width is doubled while the INT stays 4 bytes. BICS_PROV_T_MESSAGE wraps the untyped
 * List of its SAPTable base with members that take and return only BICS_PROV_MESSAGE.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// The declared lengths are the sums of the field widths: 4 + 1 + 20 + 3 + 4 × 50 + 220 = 448,
    /// and in the second layout 4 + 2 + 40 + 6 + 4 × 100 + 440 = 892.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "BICS_PROV_MESSAGE", Length = 448, Length2 = 892)]
    public class BICS_PROV_MESSAGE : SAPStructure
    {
        /// <summary>
        /// These are plain backing fields: the setters store values as given, so nothing here trims
        /// a string or checks it against its declared length.
        /// </summary>
        private int _CONTEXT_ID;
        private string _MSGTY;
        private string _MSGID;
        private string _MSGNO;
        private string _MSGV1;
        private string _MSGV2;
        private string _MSGV3;
        private string _MSGV4;
        private string _TEXT;

        [XmlElement("CONTEXT_ID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "CONTEXT_ID", RfcType = RFCTYPE.INT, Length = 4, Length2 = 4, Offset = 0, Offset2 = 0)]
        public int CONTEXT_ID
        {
            get
            {
                return this._CONTEXT_ID;
            }
            set
            {
                this._CONTEXT_ID = value;
            }
        }

        /// <summary>
        /// MSGTY starts right after the 4-byte CONTEXT_ID, so its offset is 4 in both layouts.
        /// </summary>
        [XmlElement("MSGTY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGTY", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 4, Offset2 = 4)]
        public string MSGTY
        {
            get
            {
                return this._MSGTY;
            }
            set
            {
                this._MSGTY = value;
            }
        }

        /// <summary>
        /// The offsets follow from the previous field: 4 + 1 = 5, and 4 + 2 = 6 in the second
        /// layout.
        /// </summary>
        [XmlElement("MSGID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGID", RfcType = RFCTYPE.CHAR, Length = 20, Length2 = 40, Offset = 5, Offset2 = 6)]
        public string MSGID
        {
            get
            {
                return this._MSGID;
            }
            set
            {
                this._MSGID = value;
            }
        }

        /// <summary>
        /// A three-character NUM field exposed as a string rather than a number; its offset is 5 +
        /// 20 = 25, or 6 + 40 = 46 in the second layout.
        /// </summary>
        [XmlElement("MSGNO", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGNO", RfcType = RFCTYPE.NUM, Length = 3, Length2 = 6, Offset = 25, Offset2 = 46)]
        public string MSGNO
        {
            get
            {
                return this._MSGNO;
            }
            set
            {
                this._MSGNO = value;
            }
        }

        /// <summary>
        /// MSGV1 to MSGV4 are 50 characters each, so their offsets step by 50 from 28 (28, 78, 128,
        /// 178) and by 100 from 52 in the second layout.
        /// </summary>
        [XmlElement("MSGV1", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGV1", RfcType = RFCTYPE.CHAR, Length = 50, Length2 = 100, Offset = 28, Offset2 = 52)]
        public string MSGV1
        {
            get
            {
                return this._MSGV1;
            }
            set
            {
                this._MSGV1 = value;
            }
        }

        [XmlElement("MSGV2", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGV2", RfcType = RFCTYPE.CHAR, Length = 50, Length2 = 100, Offset = 78, Offset2 = 152)]
        public string MSGV2
        {
            get
            {
                return this._MSGV2;
            }
            set
            {
                this._MSGV2 = value;
            }
        }

        [XmlElement("MSGV3", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGV3", RfcType = RFCTYPE.CHAR, Length = 50, Length2 = 100, Offset = 128, Offset2 = 252)]
        public string MSGV3
        {
            get
            {
                return this._MSGV3;
            }
            set
            {
                this._MSGV3 = value;
            }
        }

        [XmlElement("MSGV4", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "MSGV4", RfcType = RFCTYPE.CHAR, Length = 50, Length2 = 100, Offset = 178, Offset2 = 352)]
        public string MSGV4
        {
            get
            {
                return this._MSGV4;
            }
            set
            {
                this._MSGV4 = value;
            }
        }

        /// <summary>
        /// TEXT is the last field: 228 + 220 = 448 and 452 + 440 = 892, exactly the structure
        /// lengths declared on the class.
        /// </summary>
        [XmlElement("TEXT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "TEXT", RfcType = RFCTYPE.CHAR, Length = 220, Length2 = 440, Offset = 228, Offset2 = 452)]
        public string TEXT
        {
            get
            {
                return this._TEXT;
            }
            set
            {
                this._TEXT = value;
            }
        }
    }

    [Serializable()]
    public class BICS_PROV_T_MESSAGE : SAPTable
    {
        /// <summary>
        /// These two overrides tell the SAPTable base that rows are BICS_PROV_MESSAGE and how to
        /// create an empty one.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(BICS_PROV_MESSAGE);
        }

        public override object CreateNewRow()
        {
            return new BICS_PROV_MESSAGE();
        }

        /// <summary>
        /// The getter casts the stored item, so an element of another type put into List directly
        /// throws InvalidCastException here.
        /// </summary>
        public BICS_PROV_MESSAGE this[int index]
        {
            get
            {
                return (BICS_PROV_MESSAGE)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the position that IList.Add reports for the new row.
        /// </summary>
        public int Add(BICS_PROV_MESSAGE value)
        {
            return base.List.Add(value);
        }

        public void Insert(int index, BICS_PROV_MESSAGE value)
        {
            base.List.Insert(index, value);
        }

        /// <summary>
        /// Lookups use the list's own equality check; IndexOf gives -1 and Contains gives false
        /// when the row is absent.
        /// </summary>
        public int IndexOf(BICS_PROV_MESSAGE value)
        {
            return base.List.IndexOf(value);
        }

        public bool Contains(BICS_PROV_MESSAGE value)
        {
            return base.List.Contains(value);
        }

        public void Remove(BICS_PROV_MESSAGE value)
        {
            base.List.Remove(value);
        }

        /// <summary>
        /// Copies the rows into a typed array starting at index; the array must have room from
        /// index on for every row, or ICollection.CopyTo throws.
        /// </summary>
        public void CopyTo(BICS_PROV_MESSAGE[] array, int index)
        {
            ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
        }
    }
}
