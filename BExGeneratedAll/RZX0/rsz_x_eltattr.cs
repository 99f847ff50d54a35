namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_ELTATTR
    /// <summary>
    /// SAP Structure RSZ_X_ELTATTR (Length = 124 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_ELTATTR
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_ELTATTR", Length=124, Length2=244)]
    public class RSZ_X_ELTATTR : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// All fields except MA_POSIT are character or digit fields, which take two bytes each in
        /// the second layout. MA_POSIT is a 4-byte integer in both layouts. That is why the second
        /// length is 120 × 2 + 4 = 244 and not 124 × 2 = 248.
        /// </summary>
        private string _ELTUID;
        private string _IOBJNM;
        private string _ATTRINM;
        private string _IOBJPRSNT;
        private string _POSIT;
        private string _HIDDEN;
        private string _ATTRUID;
        private string _ACCESS;
        private string _MA_ACTIVE;
        private string _MA_IOBJPRSNT;
        private int _MA_POSIT;
    	/// <summary>
    	/// ELTUID and ATTRUID are both 25 characters wide. ELTUID sits at 0 and ATTRUID at 91.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
        [XmlElement("ELTUID")]
        public string ELTUID
        {
            get { return _ELTUID; }
            set { _ELTUID = value; }
        }

    	/// <summary>
    	/// IOBJNM runs from 25 to 54, and ATTRINM from 55 to 84.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=25, Offset2=50)]
        [XmlElement("IOBJNM")]
        public string IOBJNM
        {
            get { return _IOBJNM; }
            set { _IOBJNM = value; }
        }

    	[RfcFieldAttribute(AbapName="ATTRINM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=55, Offset2=110)]
        [XmlElement("ATTRINM")]
        public string ATTRINM
        {
            get { return _ATTRINM; }
            set { _ATTRINM = value; }
        }

    	[RfcFieldAttribute(AbapName="IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=85, Offset2=170)]
        [XmlElement("IOBJPRSNT")]
        public string IOBJPRSNT
        {
            get { return _IOBJPRSNT; }
            set { _IOBJPRSNT = value; }
        }

    	/// <summary>
    	/// POSIT is a four-digit NUM text, kept as a string so leading zeros survive. Its integer
    	/// counterpart is MA_POSIT.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="POSIT", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=86, Offset2=172)]
        [XmlElement("POSIT")]
        public string POSIT
        {
            get { return _POSIT; }
            set { _POSIT = value; }
        }

    	[RfcFieldAttribute(AbapName="HIDDEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=90, Offset2=180)]
        [XmlElement("HIDDEN")]
        public string HIDDEN
        {
            get { return _HIDDEN; }
            set { _HIDDEN = value; }
        }

    	[RfcFieldAttribute(AbapName="ATTRUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=91, Offset2=182)]
        [XmlElement("ATTRUID")]
        public string ATTRUID
        {
            get { return _ATTRUID; }
            set { _ATTRUID = value; }
        }

    	/// <summary>
    	/// ACCESS is a two-digit NUM text at 116. It ends at 118, where the two MA_ flags begin.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="ACCESS", RfcType=RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=116, Offset2=232)]
        [XmlElement("ACCESS")]
        public string ACCESS
        {
            get { return _ACCESS; }
            set { _ACCESS = value; }
        }

    	[RfcFieldAttribute(AbapName="MA_ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=118, Offset2=236)]
        [XmlElement("MA_--5fACTIVE")]
        public string MA_ACTIVE
        {
            get { return _MA_ACTIVE; }
            set { _MA_ACTIVE = value; }
        }

    	[RfcFieldAttribute(AbapName="MA_IOBJPRSNT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=119, Offset2=238)]
        [XmlElement("MA_--5fIOBJPRSNT")]
        public string MA_IOBJPRSNT
        {
            get { return _MA_IOBJPRSNT; }
            set { _MA_IOBJPRSNT = value; }
        }

    	/// <summary>
    	/// This is the only binary field. Its length stays 4 in both layouts, and its second offset
    	/// is 120 × 2 = 240, not a doubled 4-byte width. A new character field placed before it
    	/// would shift the offset by one in the first layout and by two in the second.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="MA_POSIT", RfcType=RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=120, Offset2=240)]
        [XmlElement("MA_--5fPOSIT")]
        public int MA_POSIT
        {
            // As an int, MA_POSIT defaults to 0 when unset, so an unset value and a real 0 look
            // the same.
            get { return _MA_POSIT; }
            set { _MA_POSIT = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_ELTATTRTable
    /// <summary>
    ///  Internal Rep.: Report Element Attributes
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_ELTATTRTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // Must match the class returned by CreateNewRow.
            return typeof(RSZ_X_ELTATTR);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_ELTATTR element/row</returns>
        public override object CreateNewRow()
        {
              // On a new row, every string field is null and MA_POSIT is 0.
              return new RSZ_X_ELTATTR();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_ELTATTR this[int index]
        {
            // This cast fails if List holds an object of another type.
            get { return (RSZ_X_ELTATTR)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_ELTATTR value)
        {
            // Returns the index of the added row.
            return List.Add(value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Inserts the element at a given position in the table
        /// </summary>
        /// <param name="index">Position of the element</param>
        /// <param name="value">the wanted table element</param>
        public void Insert(int index, RSZ_X_ELTATTR value)
        {
            // The index must be between 0 and Count.
            List.Insert(index, value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Delivers the index of an element.
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int IndexOf(RSZ_X_ELTATTR value)
        {
            // Returns -1 when the row is absent.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_ELTATTR value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_ELTATTR value)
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
        public void CopyTo(RSZ_X_ELTATTR[] array, int index)
        {
            // The array needs Count free slots from index onward.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
