/*
 * Maps the ABAP structure RSOBJS_S_SEARCH_PARAMS, a 60-character search string followed by two
 * one-character fields, onto string properties for RFC transfer and XML serialization. The offsets
 * 0, 60 and 61 follow from the widths, and 60 + 1 + 1 gives Length=62. Length2 and Offset2 are
 * twice each figure.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    [System.Serializable()]
    [RfcStructure(AbapName="RSOBJS_S_SEARCH_PARAMS", Length=62, Length2=124)]
    public class RSOBJS_S_SEARCH_PARAMS : SAPStructure
    {
        private string _SEARCH_STRING;

        private string _SEARCH_IN_KEY;

        private string _SEARCH_IN_TEXT;

        [RfcField(AbapName="SEARCH_STRING", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        [XmlElement("SEARCH_STRING", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SEARCH_STRING
        {
            get
            {
                return this._SEARCH_STRING;
            }
            set
            {
                this._SEARCH_STRING = value;
            }
        }

        /// <summary>
        /// SEARCH_IN_KEY and SEARCH_IN_TEXT each occupy a single character slot, at offsets 60 and
        /// 61.
        /// </summary>
        [RfcField(AbapName="SEARCH_IN_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=60, Offset2=120)]
        [XmlElement("SEARCH_IN_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SEARCH_IN_KEY
        {
            get
            {
                return this._SEARCH_IN_KEY;
            }
            set
            {
                this._SEARCH_IN_KEY = value;
            }
        }

        [RfcField(AbapName="SEARCH_IN_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=61, Offset2=122)]
        [XmlElement("SEARCH_IN_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SEARCH_IN_TEXT
        {
            get
            {
                return this._SEARCH_IN_TEXT;
            }
            set
            {
                this._SEARCH_IN_TEXT = value;
            }
        }
    }
}
