/*
 * Maps the ABAP structure RSOS_S_SRCHATTR onto four string properties for RFC transfer and XML
 * serialization. Its layout matches the first four fields of RSOBJS_S_SEARCH_ATTR in width and
 * offset. TXTLG sits in the slot where that structure has NAME, and there is no one-character
 * field at the end, so Length is 184 rather than 185. Length2 and Offset2 are twice each figure.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    [System.Serializable()]
    [RfcStructure(AbapName="RSOS_S_SRCHATTR", Length=184, Length2=368)]
    public class RSOS_S_SRCHATTR : SAPStructure
    {
        private string _OBJ_TYPE;

        private string _SEARCH_ATR;

        private string _TXTLG;

        private string _VALUE;

        [RfcField(AbapName="OBJ_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=0, Offset2=0)]
        [XmlElement("OBJ_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJ_TYPE
        {
            get
            {
                return this._OBJ_TYPE;
            }
            set
            {
                this._OBJ_TYPE = value;
            }
        }

        [RfcField(AbapName="SEARCH_ATR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=4, Offset2=8)]
        [XmlElement("SEARCH_ATR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SEARCH_ATR
        {
            get
            {
                return this._SEARCH_ATR;
            }
            set
            {
                this._SEARCH_ATR = value;
            }
        }

        [RfcField(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=64, Offset2=128)]
        [XmlElement("TXTLG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TXTLG
        {
            get
            {
                return this._TXTLG;
            }
            set
            {
                this._TXTLG = value;
            }
        }

        /// <summary>
        /// The last field: offset 124 plus 60 characters reaches the structure Length of 184.
        /// </summary>
        [RfcField(AbapName="VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=124, Offset2=248)]
        [XmlElement("VALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string VALUE
        {
            get
            {
                return this._VALUE;
            }
            set
            {
                this._VALUE = value;
            }
        }
    }
}
