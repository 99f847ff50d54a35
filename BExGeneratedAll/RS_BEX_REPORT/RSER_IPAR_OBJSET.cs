/*
 * Describes the I_S_PARAMS input of RS_BEX_REPORT_SAVE_RFC: four one-character fields, IS_NEW,
 * CHECK_REPORT, ENQUEUE_MODE and DEQUEUE_MODE, at consecutive offsets.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// Four fields of width 1 give a length of 4; at two positions per character the second layout
    /// is 8.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSER_IPAR_OBJSET", Length = 4, Length2 = 8)]
    public class RSER_IPAR_OBJSET : SAPStructure
    {
        /// <summary>
        /// The backing fields store whatever string is set; the one-character width is declared
        /// only in the attributes, not checked by this code.
        /// </summary>
        private string _IS_NEW;
        private string _CHECK_REPORT;
        private string _ENQUEUE_MODE;
        private string _DEQUEUE_MODE;

        [XmlElement("IS_NEW", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "IS_NEW", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
        public string IS_NEW
        {
            get
            {
                return this._IS_NEW;
            }
            set
            {
                this._IS_NEW = value;
            }
        }

        /// <summary>
        /// Offset 1, or 2 in the second layout, right after IS_NEW.
        /// </summary>
        [XmlElement("CHECK_REPORT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "CHECK_REPORT", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
        public string CHECK_REPORT
        {
            get
            {
                return this._CHECK_REPORT;
            }
            set
            {
                this._CHECK_REPORT = value;
            }
        }

        /// <summary>
        /// ENQUEUE_MODE shares its name with a field of RSER_IPAR_OBJGET but sits at offset 2 (4 in
        /// the second layout) in this structure.
        /// </summary>
        [XmlElement("ENQUEUE_MODE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "ENQUEUE_MODE", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 2, Offset2 = 4)]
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

        /// <summary>
        /// The last field: 3 + 1 = 4 and 6 + 2 = 8, the declared total lengths.
        /// </summary>
        [XmlElement("DEQUEUE_MODE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "DEQUEUE_MODE", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 3, Offset2 = 6)]
        public string DEQUEUE_MODE
        {
            get
            {
                return this._DEQUEUE_MODE;
            }
            set
            {
                this._DEQUEUE_MODE = value;
            }
        }
    }
}
