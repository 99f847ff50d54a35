/*
 * Maps one row of the ABAP structure RSOBJS_S_NODES_RFC onto fifteen string properties, so the SAP
 * connector can carry it across an RFC call and XmlSerializer can write it as XML. The
 * RfcStructure and RfcField attributes hold the whole wire layout. Every field is fixed-width
 * character or numeric data, laid end to end with no gaps, and each field's offset equals the sum
 * of the lengths before it. Length2 and Offset2 are exactly twice Length and Offset throughout,
 * which is the same layout counted with two bytes per character. The properties only store and
 * return their backing fields, with no trimming, padding or checks.
 */
namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
{
    using System.Xml.Serialization;
    using SAP.Connector;

    /// <summary>
    /// Length=615 is the sum of the fifteen field lengths
    /// (12+12+40+40+4+60+255+30+4+70+60+1+1+14+12), and Length2=1230 doubles it. Widening or
    /// narrowing any field means changing this value, that field's own lengths and the offsets of
    /// every field after it.
    /// </summary>
    [System.Serializable()]
    [RfcStructure(AbapName="RSOBJS_S_NODES_RFC", Length=615, Length2=1230)]
    public class RSOBJS_S_NODES_RFC : SAPStructure
    {
        private string _NODE_ID;

        private string _PARENT_ID;

        private string _ROLE_KEY;

        private string _OBJ_KEY;

        private string _OBJ_TYPE;

        private string _OBJ_TEXT;

        private string _OBJ_DESC;

        private string _OBJ_TECHNAME;

        private string _SUBOBJECT_TYPE;

        private string _ATTRIB_KEY;

        private string _ATTRIB_TEXT;

        private string _ISFOLDER;

        private string _EXPANDER;

        private string _LAST_CHANGED;

        private string _LAST_CHANGED_BY;

        /// <summary>
        /// This is the first field, at offset 0. The next field starts at 12 because this one is 12
        /// characters wide (24 in the doubled layout).
        /// </summary>
        [RfcField(AbapName="NODE_ID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=0, Offset2=0)]
        [XmlElement("NODE_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NODE_ID
        {
            get
            {
                return this._NODE_ID;
            }
            set
            {
                this._NODE_ID = value;
            }
        }

        /// <summary>
        /// Offset 12 is NODE_ID's length. Its 12 characters end at 24, where ROLE_KEY begins.
        /// </summary>
        [RfcField(AbapName="PARENT_ID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=12, Offset2=24)]
        [XmlElement("PARENT_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PARENT_ID
        {
            get
            {
                return this._PARENT_ID;
            }
            set
            {
                this._PARENT_ID = value;
            }
        }

        [RfcField(AbapName="ROLE_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=24, Offset2=48)]
        [XmlElement("ROLE_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ROLE_KEY
        {
            get
            {
                return this._ROLE_KEY;
            }
            set
            {
                this._ROLE_KEY = value;
            }
        }

        /// <summary>
        /// Starts at 64, which is 24 plus ROLE_KEY's 40 characters.
        /// </summary>
        [RfcField(AbapName="OBJ_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=64, Offset2=128)]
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

        [RfcField(AbapName="OBJ_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=104, Offset2=208)]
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

        [RfcField(AbapName="OBJ_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=108, Offset2=216)]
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
        /// The widest field: 255 characters from offset 168 to 423. In the doubled layout it alone
        /// accounts for 510 of the 1230 bytes.
        /// </summary>
        [RfcField(AbapName="OBJ_DESC", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=168, Offset2=336)]
        [XmlElement("OBJ_DESC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJ_DESC
        {
            get
            {
                return this._OBJ_DESC;
            }
            set
            {
                this._OBJ_DESC = value;
            }
        }

        [RfcField(AbapName="OBJ_TECHNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=423, Offset2=846)]
        [XmlElement("OBJ_TECHNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJ_TECHNAME
        {
            get
            {
                return this._OBJ_TECHNAME;
            }
            set
            {
                this._OBJ_TECHNAME = value;
            }
        }

        [RfcField(AbapName="SUBOBJECT_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=453, Offset2=906)]
        [XmlElement("SUBOBJECT_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SUBOBJECT_TYPE
        {
            get
            {
                return this._SUBOBJECT_TYPE;
            }
            set
            {
                this._SUBOBJECT_TYPE = value;
            }
        }

        [RfcField(AbapName="ATTRIB_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=457, Offset2=914)]
        [XmlElement("ATTRIB_KEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRIB_KEY
        {
            get
            {
                return this._ATTRIB_KEY;
            }
            set
            {
                this._ATTRIB_KEY = value;
            }
        }

        [RfcField(AbapName="ATTRIB_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=527, Offset2=1054)]
        [XmlElement("ATTRIB_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRIB_TEXT
        {
            get
            {
                return this._ATTRIB_TEXT;
            }
            set
            {
                this._ATTRIB_TEXT = value;
            }
        }

        /// <summary>
        /// ISFOLDER and EXPANDER are single-character fields at offsets 587 and 588. The C# string
        /// can hold any length, but the slot in the layout is one character wide.
        /// </summary>
        [RfcField(AbapName="ISFOLDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=587, Offset2=1174)]
        [XmlElement("ISFOLDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ISFOLDER
        {
            get
            {
                return this._ISFOLDER;
            }
            set
            {
                this._ISFOLDER = value;
            }
        }

        [RfcField(AbapName="EXPANDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=588, Offset2=1176)]
        [XmlElement("EXPANDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string EXPANDER
        {
            get
            {
                return this._EXPANDER;
            }
            set
            {
                this._EXPANDER = value;
            }
        }

        /// <summary>
        /// The only RFCTYPE_NUM field in the structure, 14 characters wide from offset 589. It is
        /// still exposed as a string, so any conversion to a number is left to the caller.
        /// </summary>
        [RfcField(AbapName="LAST_CHANGED", RfcType=RFCTYPE.RFCTYPE_NUM, Length=14, Length2=28, Offset=589, Offset2=1178)]
        [XmlElement("LAST_CHANGED", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LAST_CHANGED
        {
            get
            {
                return this._LAST_CHANGED;
            }
            set
            {
                this._LAST_CHANGED = value;
            }
        }

        /// <summary>
        /// The last field: offset 603 plus its 12 characters gives 615, the structure Length.
        /// </summary>
        [RfcField(AbapName="LAST_CHANGED_BY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=603, Offset2=1206)]
        [XmlElement("LAST_CHANGED_BY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LAST_CHANGED_BY
        {
            get
            {
                return this._LAST_CHANGED_BY;
            }
            set
            {
                this._LAST_CHANGED_BY = value;
            }
        }
    }
}
