/*
 * Five classes describe the layouts of ABAP structures (RSZW_PROPERTIES, RSZW_QUERYVIEW,
 * RSZW_S_X_TLOGO_PROPERTIES, RSZW_TEMPLATE and RSZW_TREENODES) for SAP.Connector, and five table
 * classes each hold rows of one of them. Each structure class is a set of string properties. Each
 * property has an RfcField attribute giving its ABAP name, type, width and position, and an
 * XmlElement attribute giving its XML element name. Each table class wraps the inherited List with
 * casts to a single row type. The classes share no state and need no call order. Each table's
 * GetElementType, CreateNewRow and indexer must name the same row type, and in each structure the
 * field offsets must add up to the structure's declared Length.
 */
namespace dramevel.bi.et.Communication.RZX2 {
    using System.Xml.Serialization;
    using SAP.Connector;
    using System.Collections;
    using System;

    /// <summary>
    /// The fields sit end to end with no gaps, and the last one ends exactly at Length: 0+40=40,
    /// +2=42, +12=54, +32=86, +10=96, +30=126, +60=186, +60=246. Every Length2 and Offset2 is
    /// exactly twice its Length and Offset, so 246 becomes 492. If you widen or insert a field, you
    /// must shift every later Offset and Offset2 and both structure lengths by the same amount.
    /// Otherwise the later fields point at the wrong positions.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_PROPERTIES", Length=246, Length2=492)]
    public class RSZW_PROPERTIES : SAPStructure
    {

        /// <summary>
        /// The backing fields start as null and stay null until set. No property pads, trims,
        /// checks the width of, or converts its value.
        /// </summary>
        private string _OBJID;

        private string _OBJTYPE;

        private string _NODEID;

        private string _OBJTECHNAME;

        private string _ICONID;

        private string _PROPNAME;

        private string _PROPTEXT;

        private string _PROPVALTEXT;

        /// <summary>
        /// This is the first field, so both offsets are 0. Its 40 positions cover 0 to 39, and
        /// OBJTYPE starts right after it.
        /// </summary>
        [RfcField(AbapName="OBJID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=0, Offset2=0)]
        [XmlElement("OBJID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJID
        {
            get
            {
                return _OBJID;
            }
            set
            {
                _OBJID = value;
            }
        }

        /// <summary>
        /// Offset 40 is OBJID's offset 0 plus its width 40. Offset2 80 is twice that.
        /// </summary>
        [XmlElement("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=40, Offset2=80)]
        public string OBJTYPE
        {
            get
            {
                return _OBJTYPE;
            }
            set
            {
                _OBJTYPE = value;
            }
        }

        /// <summary>
        /// Offset 42 is 40 plus OBJTYPE's width 2. NODEID has the same 12-position CHAR width as
        /// RSZW_TREENODES.NODEID, so a value fits in either.
        /// </summary>
        [XmlElement("NODEID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="NODEID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=42, Offset2=84)]
        public string NODEID
        {
            get
            {
                return _NODEID;
            }
            set
            {
                _NODEID = value;
            }
        }

        [XmlElement("OBJTECHNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJTECHNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=54, Offset2=108)]
        public string OBJTECHNAME
        {
            get
            {
                return _OBJTECHNAME;
            }
            set
            {
                _OBJTECHNAME = value;
            }
        }

        [XmlElement("ICONID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=86, Offset2=172)]
        public string ICONID
        {
            get
            {
                return _ICONID;
            }
            set
            {
                _ICONID = value;
            }
        }

        /// <summary>
        /// Offset 96 is ICONID's offset 86 plus its width 10. The XmlElement and RfcField
        /// attributes appear in different orders on different properties, which has no effect
        /// because attribute order doesn't matter.
        /// </summary>
        [XmlElement("PROPNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="PROPNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=96, Offset2=192)]
        public string PROPNAME
        {
            get
            {
                return _PROPNAME;
            }
            set
            {
                _PROPNAME = value;
            }
        }

        [RfcField(AbapName="PROPTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=126, Offset2=252)]
        [XmlElement("PROPTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PROPTEXT
        {
            get
            {
                return _PROPTEXT;
            }
            set
            {
                _PROPTEXT = value;
            }
        }

        /// <summary>
        /// This is the last field. Offset 186 plus width 60 gives 246, the structure's declared
        /// Length, and 372 plus 120 gives Length2 492.
        /// </summary>
        [RfcField(AbapName="PROPVALTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=186, Offset2=372)]
        [XmlElement("PROPVALTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PROPVALTEXT
        {
            get
            {
                return _PROPVALTEXT;
            }
            set
            {
                _PROPVALTEXT = value;
            }
        }
    }

    /// <summary>
    /// This is the typed collection for RSZW_PROPERTIES rows. Each member casts to or from the
    /// inherited List, and no state is kept here.
    /// </summary>
    [Serializable()]
    public class RSZW_PROPERTIESTable : SAPTable
    {
        /// <summary>
        /// This reports the row type. It must name the same class that CreateNewRow builds and that
        /// the indexer casts to.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSZW_PROPERTIES);
        }

        /// <summary>
        /// This returns a new empty row whose properties are all null. It is typed as Object to
        /// match the base signature, so callers cast the result.
        /// </summary>
        public override Object CreateNewRow()
        {
            return new RSZW_PROPERTIES();
        }

        /// <summary>
        /// The getter casts the stored element. If something other than an RSZW_PROPERTIES reached
        /// List some other way, the cast throws InvalidCastException. The setter replaces the row
        /// at an index that already exists and does not grow the list.
        /// </summary>
        public RSZW_PROPERTIES this[int index]
        {
            get
            {
                return ((RSZW_PROPERTIES)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        /// <summary>
        /// This returns the index the row was stored at, as IList.Add reports it. For example, the
        /// first Add on an empty table normally returns 0.
        /// </summary>
        public int Add(RSZW_PROPERTIES value)
        {
            return List.Add(value);
        }

        /// <summary>
        /// Rows at index and above move up by one. Under the IList contract, an index equal to the
        /// count appends the row.
        /// </summary>
        public void Insert(int index, RSZW_PROPERTIES value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Under the IList contract this returns -1 when the row is not found, so check for that
        /// before using the result as an index.
        /// </summary>
        public int IndexOf(RSZW_PROPERTIES value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSZW_PROPERTIES value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// This removes the first match that List finds. If the table holds duplicates, later
        /// copies stay.
        /// </summary>
        public void Remove(RSZW_PROPERTIES value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// List is cast to ICollection to reach the untyped CopyTo. Under the ICollection contract
        /// the array needs room for the count plus index; for example, 3 rows copied at index 2
        /// need an array of at least 5.
        /// </summary>
        public void CopyTo(RSZW_PROPERTIES[] array, int index)
        {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }

    /// <summary>
    /// The fields chain as 0+30=30, +1=31, +30=61, +60=121, which matches Length 121. Length2 242
    /// is twice that.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_QUERYVIEW", Length=121, Length2=242)]
    public class RSZW_QUERYVIEW : SAPStructure
    {

        private string _QUERYVIEWID;

        private string _IS_QUERY;

        private string _INFOCUBE;

        private string _TEXT;

        [RfcField(AbapName="QUERYVIEWID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("QUERYVIEWID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string QUERYVIEWID
        {
            get
            {
                return _QUERYVIEWID;
            }
            set
            {
                _QUERYVIEWID = value;
            }
        }

        /// <summary>
        /// This is a single-position CHAR field, so only its first character has a slot in the
        /// layout. It is at offset 30, straight after the 30-wide QUERYVIEWID.
        /// </summary>
        [XmlElement("IS_QUERY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="IS_QUERY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=30, Offset2=60)]
        public string IS_QUERY
        {
            get
            {
                return _IS_QUERY;
            }
            set
            {
                _IS_QUERY = value;
            }
        }

        [RfcField(AbapName="INFOCUBE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=31, Offset2=62)]
        [XmlElement("INFOCUBE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string INFOCUBE
        {
            get
            {
                return _INFOCUBE;
            }
            set
            {
                _INFOCUBE = value;
            }
        }

        /// <summary>
        /// This is the last field. Offset 61 plus width 60 gives 121, the declared Length.
        /// </summary>
        [RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=61, Offset2=122)]
        [XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEXT
        {
            get
            {
                return _TEXT;
            }
            set
            {
                _TEXT = value;
            }
        }
    }

    /// <summary>
    /// This is the typed collection for RSZW_QUERYVIEW rows, built the same way as
    /// RSZW_PROPERTIESTable. The row type named in GetElementType, CreateNewRow and the indexer
    /// must stay the same.
    /// </summary>
    [Serializable()]
    public class RSZW_QUERYVIEWTable : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSZW_QUERYVIEW);
        }

        public override Object CreateNewRow()
        {
            return new RSZW_QUERYVIEW();
        }

        /// <summary>
        /// The cast in the getter throws InvalidCastException if the stored element is not an
        /// RSZW_QUERYVIEW.
        /// </summary>
        public RSZW_QUERYVIEW this[int index]
        {
            get
            {
                return ((RSZW_QUERYVIEW)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSZW_QUERYVIEW value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSZW_QUERYVIEW value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSZW_QUERYVIEW value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSZW_QUERYVIEW value)
        {
            return List.Contains(value);
        }

        public void Remove(RSZW_QUERYVIEW value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// The target array must have room for the count plus index elements, or ICollection.CopyTo
        /// throws.
        /// </summary>
        public void CopyTo(RSZW_QUERYVIEW[] array, int index)
        {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }    

    /// <summary>
    /// The fields chain as 0+4=4, +40=44, +3=47, +4=51, +60=111, +60=171, +20=191, +4=195, +60=255,
    /// matching Length 255 and twice that for Length2 510. Rows of this structure are held by
    /// RSZW_T_X_TLOGO_PROPERTIES, whose name does not follow the Table suffix used by the other
    /// collections.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_S_X_TLOGO_PROPERTIES", Length=255, Length2=510)]
    public class RSZW_S_X_TLOGO_PROPERTIES : SAPStructure
    {

        private string _TLOGO;

        private string _OBJNM;

        private string _ASC_TYPE;

        private string _SUBTYPE;

        private string _ASC_TYPE_TEXT;

        private string _TXTLG;

        private string _TXTSH;

        private string _ICON;

        private string _TLOGO_TEXT;

        [XmlElement("TLOGO", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="TLOGO", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=0, Offset2=0)]
        public string TLOGO
        {
            get
            {
                return _TLOGO;
            }
            set
            {
                _TLOGO = value;
            }
        }

        [XmlElement("OBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=4, Offset2=8)]
        public string OBJNM
        {
            get
            {
                return _OBJNM;
            }
            set
            {
                _OBJNM = value;
            }
        }

        /// <summary>
        /// This is marked RFCTYPE_NUM but kept as a string. A value such as "007" therefore keeps
        /// its leading zeros instead of becoming the number 7. It takes 3 positions from offset 44.
        /// </summary>
        [XmlElement("ASC_TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="ASC_TYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=3, Length2=6, Offset=44, Offset2=88)]
        public string ASC_TYPE
        {
            get
            {
                return _ASC_TYPE;
            }
            set
            {
                _ASC_TYPE = value;
            }
        }

        [RfcField(AbapName="SUBTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=47, Offset2=94)]
        [XmlElement("SUBTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SUBTYPE
        {
            get
            {
                return _SUBTYPE;
            }
            set
            {
                _SUBTYPE = value;
            }
        }

        [RfcField(AbapName="ASC_TYPE_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=51, Offset2=102)]
        [XmlElement("ASC_TYPE_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ASC_TYPE_TEXT
        {
            get
            {
                return _ASC_TYPE_TEXT;
            }
            set
            {
                _ASC_TYPE_TEXT = value;
            }
        }

        [RfcField(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=111, Offset2=222)]
        [XmlElement("TXTLG", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TXTLG
        {
            get
            {
                return _TXTLG;
            }
            set
            {
                _TXTLG = value;
            }
        }

        [RfcField(AbapName="TXTSH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=171, Offset2=342)]
        [XmlElement("TXTSH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TXTSH
        {
            get
            {
                return _TXTSH;
            }
            set
            {
                _TXTSH = value;
            }
        }

        [XmlElement("ICON", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="ICON", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=191, Offset2=382)]
        public string ICON
        {
            get
            {
                return _ICON;
            }
            set
            {
                _ICON = value;
            }
        }

        /// <summary>
        /// This is the last field. Offset 195 plus width 60 gives 255, the declared Length.
        /// </summary>
        [XmlElement("TLOGO_TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="TLOGO_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=195, Offset2=390)]
        public string TLOGO_TEXT
        {
            get
            {
                return _TLOGO_TEXT;
            }
            set
            {
                _TLOGO_TEXT = value;
            }
        }
    }

    /// <summary>
    /// This is the collection for RSZW_S_X_TLOGO_PROPERTIES rows. Its name differs from its row
    /// type's name, so finding it by pattern from the row class name will not work. Every member
    /// refers to the row type.
    /// </summary>
    [Serializable()]
    public class RSZW_T_X_TLOGO_PROPERTIES : SAPTable
    {
        /// <summary>
        /// This must name RSZW_S_X_TLOGO_PROPERTIES, the row type, and not this table class itself.
        /// </summary>
        public override System.Type GetElementType()
        {
            return typeof(RSZW_S_X_TLOGO_PROPERTIES);
        }

        public override Object CreateNewRow()
        {
            return new RSZW_S_X_TLOGO_PROPERTIES();
        }

        public RSZW_S_X_TLOGO_PROPERTIES this[int index]
        {
            get
            {
                return ((RSZW_S_X_TLOGO_PROPERTIES)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        /// <summary>
        /// This returns the new row's index, following IList.Add.
        /// </summary>
        public int Add(RSZW_S_X_TLOGO_PROPERTIES value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSZW_S_X_TLOGO_PROPERTIES value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSZW_S_X_TLOGO_PROPERTIES value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSZW_S_X_TLOGO_PROPERTIES value)
        {
            return List.Contains(value);
        }

        public void Remove(RSZW_S_X_TLOGO_PROPERTIES value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_S_X_TLOGO_PROPERTIES[] array, int index)
        {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }
    


    /// <summary>
    /// The fields chain as 0+30=30, +2=32, +1=33, +1=34, +1=35, +60=95, matching Length 95 and
    /// twice that for Length2 190.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_TEMPLATE", Length=95, Length2=190)]
    public class RSZW_TEMPLATE : SAPStructure
    {

        private string _TMPLID;

        private string _TYPE;

        private string _VARIABLESCREEN;

        private string _STATELESS;

        private string _ITEMLIB;

        private string _TEXT;

        [XmlElement("TMPLID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="TMPLID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        public string TMPLID
        {
            get
            {
                return _TMPLID;
            }
            set
            {
                _TMPLID = value;
            }
        }

        /// <summary>
        /// This is a 2-position RFCTYPE_NUM field kept as a string, so a value like "05" is
        /// returned exactly as stored and is not parsed.
        /// </summary>
        [RfcField(AbapName="TYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=30, Offset2=60)]
        [XmlElement("TYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TYPE
        {
            get
            {
                return _TYPE;
            }
            set
            {
                _TYPE = value;
            }
        }

        /// <summary>
        /// VARIABLESCREEN, STATELESS and ITEMLIB are one position each and sit next to each other
        /// at offsets 32, 33 and 34. Changing the width of any one of them shifts the offsets of
        /// the ones after it and of TEXT.
        /// </summary>
        [XmlElement("VARIABLESCREEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="VARIABLESCREEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=32, Offset2=64)]
        public string VARIABLESCREEN
        {
            get
            {
                return _VARIABLESCREEN;
            }
            set
            {
                _VARIABLESCREEN = value;
            }
        }

        [XmlElement("STATELESS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="STATELESS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=33, Offset2=66)]
        public string STATELESS
        {
            get
            {
                return _STATELESS;
            }
            set
            {
                _STATELESS = value;
            }
        }

        [RfcField(AbapName="ITEMLIB", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=34, Offset2=68)]
        [XmlElement("ITEMLIB", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ITEMLIB
        {
            get
            {
                return _ITEMLIB;
            }
            set
            {
                _ITEMLIB = value;
            }
        }

        /// <summary>
        /// This is the last field. Offset 35 plus width 60 gives 95, the declared Length.
        /// </summary>
        [RfcField(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=35, Offset2=70)]
        [XmlElement("TEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TEXT
        {
            get
            {
                return _TEXT;
            }
            set
            {
                _TEXT = value;
            }
        }
    }

    /// <summary>
    /// This is the typed collection for RSZW_TEMPLATE rows. Its members delegate to List and cast
    /// to RSZW_TEMPLATE.
    /// </summary>
    [Serializable()]
    public class RSZW_TEMPLATETable : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSZW_TEMPLATE);
        }

        public override Object CreateNewRow()
        {
            return new RSZW_TEMPLATE();
        }

        public RSZW_TEMPLATE this[int index]
        {
            get
            {
                return ((RSZW_TEMPLATE)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSZW_TEMPLATE value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSZW_TEMPLATE value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSZW_TEMPLATE value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSZW_TEMPLATE value)
        {
            return List.Contains(value);
        }

        public void Remove(RSZW_TEMPLATE value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSZW_TEMPLATE[] array, int index)
        {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }    
    

    /// <summary>
    /// This is the widest structure here, with 18 fields chaining from 0 to 485: 12, 24, 64, 66,
    /// 126, 158, 159, 160, 161, 163, 173, 187, 203, 215, 285, 345, 445, then 485. Length2 970 and
    /// each Offset2 are exactly double, for example 445 to 890.
    /// </summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName="RSZW_TREENODES", Length=485, Length2=970)]
    public class RSZW_TREENODES : SAPStructure
    {

        /// <summary>
        /// All 18 backing fields are strings, including the numeric timestamp field, and all start
        /// as null.
        /// </summary>
        private string _NODEID;

        private string _PARENTID;

        private string _OBJUID;

        private string _OBJTYPE;

        private string _OBJTEXT;

        private string _OBJTECHNAME;

        private string _ISFOLDER;

        private string _EXPANDED;

        private string _EXPANDER;

        private string _AUTH;

        private string _ICONID;

        private string _TMSTMP_MOD;

        private string _TMSTMP_MOD_EXT;

        private string _USER_MOD;

        private string _ATTRIBKEY;

        private string _ATTRIBTEXT;

        private string _PATH;

        private string _QUERY_ROLE_ID;

        [XmlElement("NODEID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="NODEID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=0, Offset2=0)]
        public string NODEID
        {
            get
            {
                return _NODEID;
            }
            set
            {
                _NODEID = value;
            }
        }

        /// <summary>
        /// This has the same 12-position CHAR width as NODEID at offset 0, so a NODEID value copied
        /// here fits without truncation.
        /// </summary>
        [XmlElement("PARENTID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="PARENTID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=12, Offset2=24)]
        public string PARENTID
        {
            get
            {
                return _PARENTID;
            }
            set
            {
                _PARENTID = value;
            }
        }

        [XmlElement("OBJUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=24, Offset2=48)]
        public string OBJUID
        {
            get
            {
                return _OBJUID;
            }
            set
            {
                _OBJUID = value;
            }
        }

        [XmlElement("OBJTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJTYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=64, Offset2=128)]
        public string OBJTYPE
        {
            get
            {
                return _OBJTYPE;
            }
            set
            {
                _OBJTYPE = value;
            }
        }

        [XmlElement("OBJTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="OBJTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=66, Offset2=132)]
        public string OBJTEXT
        {
            get
            {
                return _OBJTEXT;
            }
            set
            {
                _OBJTEXT = value;
            }
        }

        [RfcField(AbapName="OBJTECHNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=126, Offset2=252)]
        [XmlElement("OBJTECHNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OBJTECHNAME
        {
            get
            {
                return _OBJTECHNAME;
            }
            set
            {
                _OBJTECHNAME = value;
            }
        }

        [XmlElement("ISFOLDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="ISFOLDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=158, Offset2=316)]
        public string ISFOLDER
        {
            get
            {
                return _ISFOLDER;
            }
            set
            {
                _ISFOLDER = value;
            }
        }

        [XmlElement("EXPANDED", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="EXPANDED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=159, Offset2=318)]
        public string EXPANDED
        {
            get
            {
                return _EXPANDED;
            }
            set
            {
                _EXPANDED = value;
            }
        }

        [XmlElement("EXPANDER", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="EXPANDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=160, Offset2=320)]
        public string EXPANDER
        {
            get
            {
                return _EXPANDER;
            }
            set
            {
                _EXPANDER = value;
            }
        }

        [RfcField(AbapName="AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=161, Offset2=322)]
        [XmlElement("AUTH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AUTH
        {
            get
            {
                return _AUTH;
            }
            set
            {
                _AUTH = value;
            }
        }

        [XmlElement("ICONID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=163, Offset2=326)]
        public string ICONID
        {
            get
            {
                return _ICONID;
            }
            set
            {
                _ICONID = value;
            }
        }

        /// <summary>
        /// This is a 14-position RFCTYPE_NUM field kept as a string, so its digits are returned
        /// exactly as stored and are not converted to a number or a DateTime.
        /// </summary>
        [XmlElement("TMSTMP_MOD", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="TMSTMP_MOD", RfcType=RFCTYPE.RFCTYPE_NUM, Length=14, Length2=28, Offset=173, Offset2=346)]
        public string TMSTMP_MOD
        {
            get
            {
                return _TMSTMP_MOD;
            }
            set
            {
                _TMSTMP_MOD = value;
            }
        }

        /// <summary>
        /// Unlike TMSTMP_MOD, this field is typed CHAR and is 16 positions wide. It starts at 187,
        /// which is 173 plus 14.
        /// </summary>
        [XmlElement("TMSTMP_MOD_EXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="TMSTMP_MOD_EXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=16, Length2=32, Offset=187, Offset2=374)]
        public string TMSTMP_MOD_EXT
        {
            get
            {
                return _TMSTMP_MOD_EXT;
            }
            set
            {
                _TMSTMP_MOD_EXT = value;
            }
        }

        [RfcField(AbapName="USER_MOD", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=203, Offset2=406)]
        [XmlElement("USER_MOD", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string USER_MOD
        {
            get
            {
                return _USER_MOD;
            }
            set
            {
                _USER_MOD = value;
            }
        }

        [RfcField(AbapName="ATTRIBKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=215, Offset2=430)]
        [XmlElement("ATTRIBKEY", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRIBKEY
        {
            get
            {
                return _ATTRIBKEY;
            }
            set
            {
                _ATTRIBKEY = value;
            }
        }

        [RfcField(AbapName="ATTRIBTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=285, Offset2=570)]
        [XmlElement("ATTRIBTEXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ATTRIBTEXT
        {
            get
            {
                return _ATTRIBTEXT;
            }
            set
            {
                _ATTRIBTEXT = value;
            }
        }

        /// <summary>
        /// At 100 positions this is the widest field in the file. It spans offsets 345 to 444.
        /// </summary>
        [XmlElement("PATH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="PATH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=100, Length2=200, Offset=345, Offset2=690)]
        public string PATH
        {
            get
            {
                return _PATH;
            }
            set
            {
                _PATH = value;
            }
        }

        /// <summary>
        /// This is the last field. Offset 445 plus width 40 gives 485, the declared Length.
        /// </summary>
        [XmlElement("QUERY_ROLE_ID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [RfcField(AbapName="QUERY_ROLE_ID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=445, Offset2=890)]
        public string QUERY_ROLE_ID
        {
            get
            {
                return _QUERY_ROLE_ID;
            }
            set
            {
                _QUERY_ROLE_ID = value;
            }
        }
    }

    /// <summary>
    /// This is the typed collection for RSZW_TREENODES rows. Like the other tables, it keeps no
    /// state of its own beyond the inherited List.
    /// </summary>
    [Serializable()]
    public class RSZW_TREENODESTable : SAPTable
    {
        public override System.Type GetElementType()
        {
            return typeof(RSZW_TREENODES);
        }

        public override Object CreateNewRow()
        {
            return new RSZW_TREENODES();
        }

        /// <summary>
        /// The getter throws InvalidCastException if a non-RSZW_TREENODES element is stored. The
        /// setter only replaces a row at an index that already exists.
        /// </summary>
        public RSZW_TREENODES this[int index]
        {
            get
            {
                return ((RSZW_TREENODES)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        public int Add(RSZW_TREENODES value)
        {
            return List.Add(value);
        }

        public void Insert(int index, RSZW_TREENODES value)
        {
            List.Insert(index, value);
        }

        public int IndexOf(RSZW_TREENODES value)
        {
            return List.IndexOf(value);
        }

        public bool Contains(RSZW_TREENODES value)
        {
            return List.Contains(value);
        }

        public void Remove(RSZW_TREENODES value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// The array must be able to hold the count plus index rows. For example, 4 rows copied at
        /// index 0 need an array of at least 4.
        /// </summary>
        public void CopyTo(RSZW_TREENODES[] array, int index)
        {
            ((ICollection)(List)).CopyTo(array, index);
        }
    }

}
