/*
 * Maps the ABAP structure RSOBJS_S_NODE_PROPERTIES, a key, a name and a value held as fixed-width
 * character fields, onto string properties for RFC transfer and XML serialization. The offsets run
 * 0, 30 and 60, each the sum of the widths before it. The total 30+30+60 gives Length=120, and the
 * second set of numbers doubles each figure.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    [System.Serializable()]
    [RfcStructure(AbapName="RSOBJS_S_NODE_PROPERTIES", Length=120, Length2=240)]
    public class RSOBJS_S_NODE_PROPERTIES : SAPStructure
    {
        private string _PROP_KEY;

        private string _PROP_NAME;

        private string _PROP_VALUE;

        [RfcField(AbapName="PROP_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("PROP_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PROP_KEY
        {
            get
            {
                return this._PROP_KEY;
            }
            set
            {
                this._PROP_KEY = value;
            }
        }

        [RfcField(AbapName="PROP_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        [XmlElement("PROP_NAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PROP_NAME
        {
            get
            {
                return this._PROP_NAME;
            }
            set
            {
                this._PROP_NAME = value;
            }
        }

        /// <summary>
        /// The widest field, 60 characters from offset 60, closing the 120-character row.
        /// </summary>
        [RfcField(AbapName="PROP_VALUE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
        [XmlElement("PROP_VALUE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PROP_VALUE
        {
            get
            {
                return this._PROP_VALUE;
            }
            set
            {
                this._PROP_VALUE = value;
            }
        }
    }
}
