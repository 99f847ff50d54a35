/*
 * Maps the ABAP structure RSOBJS_S_WHERE_USED_LIST onto six string properties, so its rows can be
 * carried over RFC and written as XML. Every field is character data laid end to end, with widths
 * 4 + 40 + 60 + 60 + 60 + 60. That gives offsets 0, 4, 44, 104, 164 and 224 and a total Length of
 * 284. Length2 and Offset2 double each figure, and the accessors pass values straight through to
 * their backing fields.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    /// <summary>
    /// Length=284 must stay equal to the last offset, 224, plus PARENT_TEXT's 60 characters. Any
    /// width change ripples into every later offset and into this total.
    /// </summary>
    [System.Serializable()]
    [RfcStructure(AbapName="RSOBJS_S_WHERE_USED_LIST", Length=284, Length2=568)]
    public class RSOBJS_S_WHERE_USED_LIST : SAPStructure
    {
        private string _OBJ_TYPE;

        private string _OBJ_KEY;

        private string _OBJ_TEXT;

        private string _ROLE;

        private string _ROLE_TEXT;

        private string _PARENT_TEXT;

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

        /// <summary>
        /// OBJ_KEY follows the 4-character OBJ_TYPE, so it starts at 4 and ends at 44.
        /// </summary>
        [RfcField(AbapName="OBJ_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=4, Offset2=8)]
        [XmlElement("OBJ_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJ_KEY
        {
            get
            {
                return this._OBJ_KEY;
            }
            set
            {
                this._OBJ_KEY = value;
            }
        }

        [RfcField(AbapName="OBJ_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=44, Offset2=88)]
        [XmlElement("OBJ_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJ_TEXT
        {
            get
            {
                return this._OBJ_TEXT;
            }
            set
            {
                this._OBJ_TEXT = value;
            }
        }

        /// <summary>
        /// ROLE, ROLE_TEXT and PARENT_TEXT share the 60-character width, so their offsets step by
        /// 60: 104, 164 and 224.
        /// </summary>
        [RfcField(AbapName="ROLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=104, Offset2=208)]
        [XmlElement("ROLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ROLE
        {
            get
            {
                return this._ROLE;
            }
            set
            {
                this._ROLE = value;
            }
        }

        [RfcField(AbapName="ROLE_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=164, Offset2=328)]
        [XmlElement("ROLE_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ROLE_TEXT
        {
            get
            {
                return this._ROLE_TEXT;
            }
            set
            {
                this._ROLE_TEXT = value;
            }
        }

        [RfcField(AbapName="PARENT_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=224, Offset2=448)]
        [XmlElement("PARENT_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARENT_TEXT
        {
            get
            {
                return this._PARENT_TEXT;
            }
            set
            {
                this._PARENT_TEXT = value;
            }
        }
    }
}
