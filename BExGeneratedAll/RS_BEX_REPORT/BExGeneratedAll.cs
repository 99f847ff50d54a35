/*
 * Declares SAP .NET Connector structure types whose fields are laid out byte for byte as RFC
 * records, plus one typed table class. Each structure's RfcField attributes give two layouts:
 * Length/Offset for one-byte characters and Length2/Offset2, where every CHAR and NUM field takes
 * twice the bytes while BCD fields stay at 8. The header and text structures come in identical
 * pairs. Every property only reads or writes its backing field, so values are neither checked,
 * trimmed nor padded here; the attributes alone decide how they travel over RFC and how they
 * appear in XML.
 */
using Microsoft.Win32;
using SAP.Connector;
using System;
using System.Collections;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// Sums of field lengths must equal the structure lengths: 30+1+12+8+3+6+8+12+10 = 90, and
    /// 60+2+24+8+6+12+8+24+20 = 164. Each field's offset is the previous offset plus that field's
    /// length, with no padding. Changing one length therefore means shifting every later offset in
    /// both layouts and both totals.
    /// </summary>
    [Serializable()]
    [RfcStructure(AbapName="RSER_X_HEADER", Length=90, Length2=164)]
    public class RSER_X_HEADER : SAP.Connector.SAPStructure
    {

        private string _REPORT_ID;

        private string _OBJVERS;

        private string _TSTPNM;

        /// <summary>
        /// Decimal backing for a BCD field, so the value keeps exact decimal digits instead of
        /// binary floating point.
        /// </summary>
        private decimal _TIMESTMP;

        private string _OBJSTAT;

        private string _CONTREL;

        private decimal _CONTTIMESTMP;

        private string _OWNER;

        private string _BWAPPL;

        /// <summary>
        /// First field, at offset 0 in both layouts; 30 characters occupy 30 bytes, or 60 when
        /// Length2 applies. A longer string does not fit the declared width.
        /// </summary>
        [RfcField(AbapName="REPORT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("REPORT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REPORT_ID
        {
            get
            {
                return this._REPORT_ID;
            }
            set
            {
                this._REPORT_ID = value;
            }
        }

        /// <summary>
        /// One character starting right after the 30-character field, so the offsets are 30 and 60.
        /// </summary>
        [RfcField(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElement("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS
        {
            get
            {
                return this._OBJVERS;
            }
            set
            {
                this._OBJVERS = value;
            }
        }

        /// <summary>
        /// Begins at 31 or 62 and spans 12 or 24 bytes, ending at 43 or 86, where the next field
        /// starts.
        /// </summary>
        [RfcField(AbapName="TSTPNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=31, Offset2=62)]
        [XmlElement("TSTPNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TSTPNM
        {
            get
            {
                return this._TSTPNM;
            }
            set
            {
                this._TSTPNM = value;
            }
        }

        /// <summary>
        /// Packed BCD of 8 bytes in both layouts, since it holds digits rather than characters.
        /// Offset2 is 86 because the 24-byte field before it ends there.
        /// </summary>
        [RfcField(AbapName="TIMESTMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=43, Offset2=86)]
        [XmlElement("TIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMESTMP
        {
            get
            {
                return this._TIMESTMP;
            }
            set
            {
                this._TIMESTMP = value;
            }
        }

        /// <summary>
        /// Three characters at 51 = 43 + 8, or at 94 = 86 + 8, following the BCD field.
        /// </summary>
        [RfcField(AbapName="OBJSTAT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=51, Offset2=94)]
        [XmlElement("OBJSTAT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJSTAT
        {
            get
            {
                return this._OBJSTAT;
            }
            set
            {
                this._OBJSTAT = value;
            }
        }

        /// <summary>
        /// Six characters from 54 or 100, ending at 60 or 112.
        /// </summary>
        [RfcField(AbapName="CONTREL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=6, Length2=12, Offset=54, Offset2=100)]
        [XmlElement("CONTREL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CONTREL
        {
            get
            {
                return this._CONTREL;
            }
            set
            {
                this._CONTREL = value;
            }
        }

        /// <summary>
        /// Second 8-byte BCD field, at 60 or 112, which makes the next field start at 68 or 120.
        /// </summary>
        [RfcField(AbapName="CONTTIMESTMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=60, Offset2=112)]
        [XmlElement("CONTTIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal CONTTIMESTMP
        {
            get
            {
                return this._CONTTIMESTMP;
            }
            set
            {
                this._CONTTIMESTMP = value;
            }
        }

        /// <summary>
        /// Twelve characters at 68 or 120, ending at 80 or 144.
        /// </summary>
        [RfcField(AbapName="OWNER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=68, Offset2=120)]
        [XmlElement("OWNER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OWNER
        {
            get
            {
                return this._OWNER;
            }
            set
            {
                this._OWNER = value;
            }
        }

        /// <summary>
        /// Last field: 80 + 10 = 90 and 144 + 20 = 164, which match the structure's Length and
        /// Length2.
        /// </summary>
        [RfcField(AbapName="BWAPPL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=80, Offset2=144)]
        [XmlElement("BWAPPL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BWAPPL
        {
            get
            {
                return this._BWAPPL;
            }
            set
            {
                this._BWAPPL = value;
            }
        }
    }

    /// <summary>
    /// Four character fields, 30+1+1+255 = 287 bytes, doubling to 574. Its field layout matches
    /// RSERTEXT exactly, so a value can be copied field by field between the two types.
    /// </summary>
    [Serializable()]
    [RfcStructure(AbapName="RSER_X_TEXT", Length=287, Length2=574)]
    public class RSER_X_TEXT : SAP.Connector.SAPStructure
    {

        private string _REPORT_ID;

        private string _OBJVERS;

        private string _LANGU;

        private string _TEXT;

        /// <summary>
        /// Starts at 0 and spans 30 or 60 bytes, the same key prefix as in the header structures
        /// above.
        /// </summary>
        [RfcField(AbapName="REPORT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("REPORT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REPORT_ID
        {
            get
            {
                return this._REPORT_ID;
            }
            set
            {
                this._REPORT_ID = value;
            }
        }

        [RfcField(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElement("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS
        {
            get
            {
                return this._OBJVERS;
            }
            set
            {
                this._OBJVERS = value;
            }
        }

        [RfcField(AbapName="LANGU", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        [XmlElement("LANGU", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LANGU
        {
            get
            {
                return this._LANGU;
            }
            set
            {
                this._LANGU = value;
            }
        }

        /// <summary>
        /// The widest field, 255 characters from offset 32 (64 when doubled), filling the record to
        /// its 287- or 574-byte end.
        /// </summary>
        [RfcField(AbapName="TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=32, Offset2=64)]
        [XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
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

    /// <summary>
    /// Seven fields: 30+1+3+4+40+3+4 = 85 bytes, and 60+2+6+8+80+6+8 = 170 when doubled. Offsets
    /// again run back to back with no gaps.
    /// </summary>
    [Serializable()]
    [RfcStructure(AbapName="RSERERPTXREF", Length=85, Length2=170)]
    public class RSERERPTXREF : SAP.Connector.SAPStructure
    {

        private string _REPORT_ID;

        private string _OBJVERS;

        private string _COUNTER;

        private string _TLOGO;

        private string _OBJNM;

        private string _ASC_TYPE;

        private string _SUBTYPE;

        [RfcField(AbapName="REPORT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("REPORT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REPORT_ID
        {
            get
            {
                return this._REPORT_ID;
            }
            set
            {
                this._REPORT_ID = value;
            }
        }

        [RfcField(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElement("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS
        {
            get
            {
                return this._OBJVERS;
            }
            set
            {
                this._OBJVERS = value;
            }
        }

        /// <summary>
        /// RFCTYPE_NUM held as a string: three digit characters rather than an integer, so leading
        /// zeros survive and arithmetic needs an explicit parse.
        /// </summary>
        [RfcField(AbapName="COUNTER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=31, Offset2=62)]
        [XmlElement("COUNTER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string COUNTER
        {
            get
            {
                return this._COUNTER;
            }
            set
            {
                this._COUNTER = value;
            }
        }

        [RfcField(AbapName="TLOGO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=34, Offset2=68)]
        [XmlElement("TLOGO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TLOGO
        {
            get
            {
                return this._TLOGO;
            }
            set
            {
                this._TLOGO = value;
            }
        }

        /// <summary>
        /// Forty characters from 38 or 76, the widest field in the record, ending at 78 or 156.
        /// </summary>
        [RfcField(AbapName="OBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=38, Offset2=76)]
        [XmlElement("OBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJNM
        {
            get
            {
                return this._OBJNM;
            }
            set
            {
                this._OBJNM = value;
            }
        }

        /// <summary>
        /// Another three-character NUM field, kept as a string for the same reason as COUNTER, at
        /// 78 or 156.
        /// </summary>
        [RfcField(AbapName="ASC_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=78, Offset2=156)]
        [XmlElement("ASC_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ASC_TYPE
        {
            get
            {
                return this._ASC_TYPE;
            }
            set
            {
                this._ASC_TYPE = value;
            }
        }

        /// <summary>
        /// Last field: 81 + 4 = 85 and 162 + 8 = 170, matching the declared structure lengths.
        /// </summary>
        [RfcField(AbapName="SUBTYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=81, Offset2=162)]
        [XmlElement("SUBTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SUBTYPE
        {
            get
            {
                return this._SUBTYPE;
            }
            set
            {
                this._SUBTYPE = value;
            }
        }
    }

    /// <summary>
    /// Same fields, types, offsets and lengths as RSER_X_HEADER (90 and 164 bytes); only the ABAP
    /// structure name differs. Changing one without the other breaks any code that copies between
    /// them.
    /// </summary>
    [Serializable()]
    [RfcStructure(AbapName="RSERHEADER", Length=90, Length2=164)]
    public class RSERHEADER : SAP.Connector.SAPStructure
    {

        private string _REPORT_ID;

        private string _OBJVERS;

        private string _TSTPNM;

        private decimal _TIMESTMP;

        private string _OBJSTAT;

        private string _CONTREL;

        private decimal _CONTTIMESTMP;

        private string _OWNER;

        private string _BWAPPL;

        [RfcField(AbapName="REPORT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("REPORT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REPORT_ID
        {
            get
            {
                return this._REPORT_ID;
            }
            set
            {
                this._REPORT_ID = value;
            }
        }

        [RfcField(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElement("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS
        {
            get
            {
                return this._OBJVERS;
            }
            set
            {
                this._OBJVERS = value;
            }
        }

        [RfcField(AbapName="TSTPNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=31, Offset2=62)]
        [XmlElement("TSTPNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TSTPNM
        {
            get
            {
                return this._TSTPNM;
            }
            set
            {
                this._TSTPNM = value;
            }
        }

        /// <summary>
        /// Same 8-byte BCD placement as in RSER_X_HEADER, at 43 or 86.
        /// </summary>
        [RfcField(AbapName="TIMESTMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=43, Offset2=86)]
        [XmlElement("TIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal TIMESTMP
        {
            get
            {
                return this._TIMESTMP;
            }
            set
            {
                this._TIMESTMP = value;
            }
        }

        [RfcField(AbapName="OBJSTAT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=51, Offset2=94)]
        [XmlElement("OBJSTAT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJSTAT
        {
            get
            {
                return this._OBJSTAT;
            }
            set
            {
                this._OBJSTAT = value;
            }
        }

        [RfcField(AbapName="CONTREL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=6, Length2=12, Offset=54, Offset2=100)]
        [XmlElement("CONTREL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CONTREL
        {
            get
            {
                return this._CONTREL;
            }
            set
            {
                this._CONTREL = value;
            }
        }

        [RfcField(AbapName="CONTTIMESTMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BCD, Length=8, Length2=8, Offset=60, Offset2=112)]
        [XmlElement("CONTTIMESTMP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal CONTTIMESTMP
        {
            get
            {
                return this._CONTTIMESTMP;
            }
            set
            {
                this._CONTTIMESTMP = value;
            }
        }

        [RfcField(AbapName="OWNER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=68, Offset2=120)]
        [XmlElement("OWNER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OWNER
        {
            get
            {
                return this._OWNER;
            }
            set
            {
                this._OWNER = value;
            }
        }

        [RfcField(AbapName="BWAPPL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=80, Offset2=144)]
        [XmlElement("BWAPPL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BWAPPL
        {
            get
            {
                return this._BWAPPL;
            }
            set
            {
                this._BWAPPL = value;
            }
        }
    }

    /// <summary>
    /// Layout identical to RSER_X_TEXT (287 and 574 bytes) under a different ABAP structure name.
    /// </summary>
    [Serializable()]
    [RfcStructure(AbapName="RSERTEXT", Length=287, Length2=574)]
    public class RSERTEXT : SAP.Connector.SAPStructure
    {

        private string _REPORT_ID;

        private string _OBJVERS;

        private string _LANGU;

        private string _TEXT;

        [RfcField(AbapName="REPORT_ID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("REPORT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string REPORT_ID
        {
            get
            {
                return this._REPORT_ID;
            }
            set
            {
                this._REPORT_ID = value;
            }
        }

        [RfcField(AbapName="OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        [XmlElement("OBJVERS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJVERS
        {
            get
            {
                return this._OBJVERS;
            }
            set
            {
                this._OBJVERS = value;
            }
        }

        [RfcField(AbapName="LANGU", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=31, Offset2=62)]
        [XmlElement("LANGU", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LANGU
        {
            get
            {
                return this._LANGU;
            }
            set
            {
                this._LANGU = value;
            }
        }

        /// <summary>
        /// A 255-character field at 32 or 64, ending at the record length in both layouts.
        /// </summary>
        [RfcField(AbapName="TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=32, Offset2=64)]
        [XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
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

    /// <summary>
    /// Typed wrapper over SAPTable whose members cast to and from RSER_X_ERPTXREF and forward to
    /// the inherited List, so callers get compile-time row typing.
    /// </summary>
    [Serializable()]
    public class RSER_X_ERPTXREFTable : SAP.Connector.SAPTable
    {

        /// <summary>
        /// Reports the row type to the base table, so rows it creates or accepts line up with the
        /// RSER_X_ERPTXREF layout.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSER_X_ERPTXREF);
        }

        /// <summary>
        /// Returns a fresh row with all fields at their defaults, for the base table to fill.
        /// </summary>
        public override object CreateNewRow()
        {
            return new RSER_X_ERPTXREF();
        }

        /// <summary>
        /// The getter casts the stored element, so an element of another type in List fails with an
        /// invalid cast; indexes follow List's zero-based bounds.
        /// </summary>
        public RSER_X_ERPTXREF this[int index]
        {
            get
            {
                return (RSER_X_ERPTXREF)(this.List[index]);
            }
            set
            {
                this.List[index] = value;
            }
        }

        /// <summary>
        /// Returns the zero-based position the row received, as IList.Add reports it.
        /// </summary>
        public int Add(RSER_X_ERPTXREF value)
        {
            return this.List.Add(value);
        }

        /// <summary>
        /// Inserts before the given index, shifting later rows up by one; an index equal to the
        /// count appends.
        /// </summary>
        public void Insert(int index, RSER_X_ERPTXREF value)
        {
            this.List.Insert(index, value);
        }

        /// <summary>
        /// Returns -1 when the row is absent; matching uses the row type's equality, which
        /// SAPStructure governs, so matching may be by reference.
        /// </summary>
        public int IndexOf(RSER_X_ERPTXREF value)
        {
            return this.List.IndexOf(value);
        }

        public bool Contains(RSER_X_ERPTXREF value)
        {
            return this.List.Contains(value);
        }

        /// <summary>
        /// Removes only the first match; an absent row is passed straight to List.Remove.
        /// </summary>
        public void Remove(RSER_X_ERPTXREF value)
        {
            this.List.Remove(value);
        }

        /// <summary>
        /// Copies every row into the array starting at the given index, so the array needs at least
        /// count slots from that index on.
        /// </summary>
        public void CopyTo(RSER_X_ERPTXREF[] array, int index)
        {
            ((ICollection)(this.List)).CopyTo(array, index);
        }
    }
}
