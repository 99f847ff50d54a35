/*
 * Describes the I_S_PARAMS input of RS_BEX_REPORT_LOAD_RFC: a 30-character OBJID followed by three
 * one-character fields, ENQUEUE_MODE, CHECK_AUTH_ONLY and AS_COPY, packed back to back.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// The total length is 30 + 1 + 1 + 1 = 33, doubled to 66 in the second layout.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSER_IPAR_OBJGET", Length = 33, Length2 = 66)]
    public class RSER_IPAR_OBJGET : SAPStructure
    {
        /// <summary>
        /// The setters store strings unchanged, so an OBJID longer than 30 characters is neither
        /// cut nor rejected here.
        /// </summary>
        private string _OBJID;
        private string _ENQUEUE_MODE;
        private string _CHECK_AUTH_ONLY;
        private string _AS_COPY;

        [XmlElement("OBJID", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "OBJID", RfcType = RFCTYPE.CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]
        public string OBJID
        {
            get
            {
                return this._OBJID;
            }
            set
            {
                this._OBJID = value;
            }
        }

        /// <summary>
        /// The three flag fields sit right after OBJID at offsets 30, 31 and 32, or at 60, 62 and
        /// 64 when each character takes two positions.
        /// </summary>
        [XmlElement("ENQUEUE_MODE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "ENQUEUE_MODE", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 30, Offset2 = 60)]
        public string ENQUEUE_MODE
        {
            get
            {
                return this._ENQUEUE_MODE;
            }
            set
            {
                this._ENQUEUE_MODE = value;
            }
        }

        [XmlElement("CHECK_AUTH_ONLY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "CHECK_AUTH_ONLY", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 31, Offset2 = 62)]
        public string CHECK_AUTH_ONLY
        {
            get
            {
                return this._CHECK_AUTH_ONLY;
            }
            set
            {
                this._CHECK_AUTH_ONLY = value;
            }
        }

        /// <summary>
        /// AS_COPY is the last field: 32 + 1 = 33 and 64 + 2 = 66, matching the class lengths.
        /// </summary>
        [XmlElement("AS_COPY", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "AS_COPY", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 32, Offset2 = 64)]
        public string AS_COPY
        {
            get
            {
                return this._AS_COPY;
            }
            set
            {
                this._AS_COPY = value;
            }
        }
    }
}
