/*
 * Maps the ABAP structure RSOBJS_S_SEARCH_ATTR onto five string properties for RFC transfer and
 * XML serialization. The fields lie end to end with widths 4 + 60 + 60 + 60 + 1, giving offsets 0,
 * 4, 64, 124 and 184 and the structure Length of 185. Length2 and Offset2 double each figure. The
 * properties just store what they are given and check nothing against the field widths.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    [System.Serializable()]
    [RfcStructure(AbapName="RSOBJS_S_SEARCH_ATTR", Length=185, Length2=370)]
    public class RSOBJS_S_SEARCH_ATTR : SAPStructure
    {
        private string _OBJ_TYPE;

        private string _SEARCH_ATR;

        private string _NAME;

        private string _VALUE;

        private string _ATR_TYPE;

        /// <summary>
        /// OBJ_TYPE fills the first 4 characters, so every later field is shifted by 4 (8 in the
        /// doubled layout).
        /// </summary>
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

        [RfcField(AbapName="NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=64, Offset2=128)]
        [XmlElement("NAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NAME
        {
            get
            {
                return this._NAME;
            }
            set
            {
                this._NAME = value;
            }
        }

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

        /// <summary>
        /// A one-character field at offset 184, and 184 + 1 = 185, the structure Length.
        /// </summary>
        [RfcField(AbapName="ATR_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=184, Offset2=368)]
        [XmlElement("ATR_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATR_TYPE
        {
            get
            {
                return this._ATR_TYPE;
            }
            set
            {
                this._ATR_TYPE = value;
            }
        }
    }
}
