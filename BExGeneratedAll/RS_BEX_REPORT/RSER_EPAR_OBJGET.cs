/*
 * Holds the two one-character fields, CHANGE_AUTH and DISPLAY_AUTH, of the E_S_PARAMS structure
 * that RS_BEX_REPORT_LOAD_RFC returns.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// A length of 2 means two 1-character fields; the second layout gives each field 2 positions,
    /// so 4.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSER_EPAR_OBJGET", Length = 2, Length2 = 4)]
    public class RSER_EPAR_OBJGET : SAPStructure
    {
        /// <summary>
        /// Values are stored as given; the setters do not enforce the one-character width.
        /// </summary>
        private string _CHANGE_AUTH;
        private string _DISPLAY_AUTH;

        [XmlElement("CHANGE_AUTH", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "CHANGE_AUTH", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]
        public string CHANGE_AUTH
        {
            get
            {
                return this._CHANGE_AUTH;
            }
            set
            {
                this._CHANGE_AUTH = value;
            }
        }

        /// <summary>
        /// Follows CHANGE_AUTH directly: offset 1, or 2 in the second layout.
        /// </summary>
        [XmlElement("DISPLAY_AUTH", Form = System.Xml.Schema.XmlSchemaForm.Unqualified), RfcFieldAttribute(AbapName = "DISPLAY_AUTH", RfcType = RFCTYPE.CHAR, Length = 1, Length2 = 2, Offset = 1, Offset2 = 2)]
        public string DISPLAY_AUTH
        {
            get
            {
                return this._DISPLAY_AUTH;
            }
            set
            {
                this._DISPLAY_AUTH = value;
            }
        }
    }
}
