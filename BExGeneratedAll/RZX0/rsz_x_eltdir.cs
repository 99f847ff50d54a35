namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_ELTDIR
    /// <summary>
    /// SAP Structure RSZ_X_ELTDIR (Length = 203 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_ELTDIR
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_ELTDIR", Length=203, Length2=406)]
    public class RSZ_X_ELTDIR : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// The fields are packed with no gaps. The last one, DEFAULTHINTFLAG, is 1 character at
        /// offset 202, which gives the 203-character record, or 406 bytes in the second layout.
        /// </summary>
        private string _ELTUID;
        private string _DELETED;
        private string _DEFTP;
        private string _REUSABLE;
        private string _TRKORR;
        private string _TXTSH;
        private string _TXTLG;
        private string _INSTANCE_ORDER;
        private string _ISCELL;
        private string _MAPNAME;
        private string _IS_NEW;
        private string _SUBDEFTP;
        private string _DEFAULTTEXT;
        private string _DEFAULTHINT;
        private string _DEFAULTHINTFLAG;
    	[RfcFieldAttribute(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        [XmlElement("ELTUID")]
        public string ELTUID
        {
            get { return _ELTUID; }
            set { _ELTUID = value; }
        }

    	/// <summary>
    	/// DELETED, REUSABLE, ISCELL, IS_NEW and DEFAULTTEXT are one-character flags. Only their
    	/// first character is transferred.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DELETED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=25, Offset2=50)]
        [XmlElement("DELETED")]
        public string DELETED
        {
            get { return _DELETED; }
            set { _DELETED = value; }
        }

    	/// <summary>
    	/// DEFTP and SUBDEFTP are both 3 characters wide, at offsets 26 and 168.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DEFTP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=26, Offset2=52)]
        [XmlElement("DEFTP")]
        public string DEFTP
        {
            get { return _DEFTP; }
            set { _DEFTP = value; }
        }

    	[RfcFieldAttribute(AbapName="REUSABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=29, Offset2=58)]
        [XmlElement("REUSABLE")]
        public string REUSABLE
        {
            get { return _REUSABLE; }
            set { _REUSABLE = value; }
        }

    	/// <summary>
    	/// TRKORR and TXTSH are each 20 characters wide. They cover 30 to 49 and 50 to 69.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="TRKORR", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=30, Offset2=60)]
        [XmlElement("TRKORR")]
        public string TRKORR
        {
            get { return _TRKORR; }
            set { _TRKORR = value; }
        }

    	[RfcFieldAttribute(AbapName="TXTSH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=50, Offset2=100)]
        [XmlElement("TXTSH")]
        public string TXTSH
        {
            get { return _TXTSH; }
            set { _TXTSH = value; }
        }

    	/// <summary>
    	/// TXTLG is 60 characters, from 70 to 129. Its width matches TXTLG in RSZ_X_DIMET.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=70, Offset2=140)]
        [XmlElement("TXTLG")]
        public string TXTLG
        {
            get { return _TXTLG; }
            set { _TXTLG = value; }
        }

    	/// <summary>
    	/// INSTANCE_ORDER is a six-digit NUM text, kept as a string so leading zeros are preserved.
    	/// It ends at 136, where ISCELL begins.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="INSTANCE_ORDER", RfcType=RFCTYPE.RFCTYPE_NUM, Length=6, Length2=12, Offset=130, Offset2=260)]
        [XmlElement("INSTANCE_--5fORDER")]
        public string INSTANCE_ORDER
        {
            get { return _INSTANCE_ORDER; }
            set { _INSTANCE_ORDER = value; }
        }

    	[RfcFieldAttribute(AbapName="ISCELL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=136, Offset2=272)]
        [XmlElement("ISCELL")]
        public string ISCELL
        {
            get { return _ISCELL; }
            set { _ISCELL = value; }
        }

    	/// <summary>
    	/// MAPNAME covers 137 to 166, which puts IS_NEW at 167.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="MAPNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=137, Offset2=274)]
        [XmlElement("MAPNAME")]
        public string MAPNAME
        {
            get { return _MAPNAME; }
            set { _MAPNAME = value; }
        }

    	[RfcFieldAttribute(AbapName="IS_NEW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=167, Offset2=334)]
        [XmlElement("IS_--5fNEW")]
        public string IS_NEW
        {
            get { return _IS_NEW; }
            set { _IS_NEW = value; }
        }

    	[RfcFieldAttribute(AbapName="SUBDEFTP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=168, Offset2=336)]
        [XmlElement("SUBDEFTP")]
        public string SUBDEFTP
        {
            get { return _SUBDEFTP; }
            set { _SUBDEFTP = value; }
        }

    	[RfcFieldAttribute(AbapName="DEFAULTTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=171, Offset2=342)]
        [XmlElement("DEFAULTTEXT")]
        public string DEFAULTTEXT
        {
            get { return _DEFAULTTEXT; }
            set { _DEFAULTTEXT = value; }
        }

    	/// <summary>
    	/// DEFAULTHINT covers 172 to 201, which leaves one position for DEFAULTHINTFLAG.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DEFAULTHINT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=172, Offset2=344)]
        [XmlElement("DEFAULTHINT")]
        public string DEFAULTHINT
        {
            get { return _DEFAULTHINT; }
            set { _DEFAULTHINT = value; }
        }

    	/// <summary>
    	/// This is a single NUM digit carried as a string, not an int. Its second offset is 202 × 2
    	/// = 404.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DEFAULTHINTFLAG", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=202, Offset2=404)]
        [XmlElement("DEFAULTHINTFLAG")]
        public string DEFAULTHINTFLAG
        {
            get { return _DEFAULTHINTFLAG; }
            set { _DEFAULTHINTFLAG = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_ELTDIRTable
    /// <summary>
    ///  Internal Rep.: Report Elements
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_ELTDIRTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // Must name the same class that CreateNewRow builds.
            return typeof(RSZ_X_ELTDIR);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_ELTDIR element/row</returns>
        public override object CreateNewRow()
        {
              // A new row has all fifteen fields null until they are set.
              return new RSZ_X_ELTDIR();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_ELTDIR this[int index]
        {
            // This cast fails if List holds an object of another type.
            get { return (RSZ_X_ELTDIR)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_ELTDIR value)
        {
            // Returns the position of the added row.
            return List.Add(value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Inserts the element at a given position in the table
        /// </summary>
        /// <param name="index">Position of the element</param>
        /// <param name="value">the wanted table element</param>
        public void Insert(int index, RSZ_X_ELTDIR value)
        {
            // The index must be between 0 and Count. Rows after it shift up by one.
            List.Insert(index, value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Delivers the index of an element.
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int IndexOf(RSZ_X_ELTDIR value)
        {
            // Returns -1 when the row is absent.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_ELTDIR value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_ELTDIR value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// copies the table
        /// </summary>
        /// <param name="array">destination table</param>
        /// <param name="index">start index</param>
        public void CopyTo(RSZ_X_ELTDIR[] array, int index)
        {
            // The destination array must hold Count items starting at index.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
