/*
 * Defines the RSER_X_ERPTXREF structure: seven CHAR and NUM fields packed back to back in a fixed
 * layout of 85 positions, or 170 in the second layout where each character takes two.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// 85 = 30 + 1 + 3 + 4 + 40 + 3 + 4, and 170 is the same sum with every width doubled.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSER_X_ERPTXREF", Length = 85, Length2 = 170)]
    public class RSER_X_ERPTXREF : SAPStructure
    {
        /// <summary>
        /// The setters keep any string; nothing here pads, trims or checks it against its declared
        /// width.
        /// </summary>
        private string _REPORT_ID;
        private string _OBJVERS;
        private string _COUNTER;
        private string _TLOGO;
        private string _OBJNM;
        private string _ASC_TYPE;
        private string _SUBTYPE;

        [XmlElement("REPORT_ID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "REPORT_ID", RfcType = RFCTYPE.CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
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
        /// OBJVERS follows the 30-character REPORT_ID: offset 30, or 60 in the second layout.
        /// </summary>
        [XmlElement("OBJVERS", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "OBJVERS", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 30, Offset2 = 60)]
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
        /// COUNTER is a three-character NUM field kept as a string; its offset is 30 + 1 = 31, or
        /// 60 + 2 = 62.
        /// </summary>
        [XmlElement("COUNTER", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "COUNTER", RfcType = RFCTYPE.NUM, Length = 3, Length2 = 6, Offset = 31, Offset2 = 62)]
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

        /// <summary>
        /// Offset 31 + 3 = 34, or 62 + 6 = 68.
        /// </summary>
        [XmlElement("TLOGO", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "TLOGO", RfcType = RFCTYPE.CHAR, Length = 4, Length2 = 8, Offset = 34, Offset2 = 68)]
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
        /// Offset 34 + 4 = 38, or 68 + 8 = 76; at 40 characters it is the widest field in the
        /// structure.
        /// </summary>
        [XmlElement("OBJNM", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "OBJNM", RfcType = RFCTYPE.CHAR, Length = 40, Length2 = 80, Offset = 38, Offset2 = 76)]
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
        /// Another three-character NUM kept as a string, at 38 + 40 = 78, or 76 + 80 = 156.
        /// </summary>
        [XmlElement("ASC_TYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "ASC_TYPE", RfcType = RFCTYPE.NUM, Length = 3, Length2 = 6, Offset = 78, Offset2 = 156)]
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
        /// The last field: 78 + 3 = 81 and 81 + 4 = 85; in the second layout 156 + 6 = 162 and 162
        /// + 8 = 170, matching the class lengths.
        /// </summary>
        [XmlElement("SUBTYPE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "SUBTYPE", RfcType = RFCTYPE.CHAR, Length = 4, Length2 = 8, Offset = 81, Offset2 = 162)]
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
}
