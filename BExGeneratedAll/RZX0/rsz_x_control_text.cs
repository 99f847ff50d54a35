namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_CONTROL_TEXT
    /// <summary>
    /// SAP Structure RSZ_X_CONTROL_TEXT (Length = 260 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_CONTROL_TEXT
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_CONTROL_TEXT", Length=260, Length2=520)]
    public class RSZ_X_CONTROL_TEXT : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// Each row is one fixed-width record. Both fields are character fields, so the whole
        /// record is 60 + 200 = 260 characters, and the 260 in the class attribute must stay in
        /// step with the field lengths.
        /// </summary>
        private string _TARGETID;
        private string _CAPTION;
    	/// <summary>
    	/// TARGETID fills positions 0 to 59. Length2 and Offset2 are twice Length and Offset
    	/// because the second layout uses two bytes per character: 60 becomes 120.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="TARGETID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
        [XmlElement("TARGETID")]
        public string TARGETID
        {
            get { return _TARGETID; }
            set { _TARGETID = value; }
        }

    	/// <summary>
    	/// CAPTION starts where TARGETID ends, at 60 (120 in the second layout), and runs to the
    	/// end of the record. Widening TARGETID means moving this offset and the structure length
    	/// too.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="CAPTION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=200, Length2=400, Offset=60, Offset2=120)]
        [XmlElement("CAPTION")]
        public string CAPTION
        {
            get { return _CAPTION; }
            set { _CAPTION = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_CONTROL_TEXTTable
    /// <summary>
    ///  Internal table RSZ_X_CONTROL_TEXT.
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_CONTROL_TEXTTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // The table relies on this type to know what each row holds. It must name the same
            // class that CreateNewRow builds.
            return typeof(RSZ_X_CONTROL_TEXT);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_CONTROL_TEXT element/row</returns>
        public override object CreateNewRow()
        {
              // Every new row is an empty structure, with both text fields null until they are
              // set.
              return new RSZ_X_CONTROL_TEXT();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_CONTROL_TEXT this[int index]
        {
            // The stored item is cast to RSZ_X_CONTROL_TEXT. An object of any other type put into
            // List by another route fails here with a cast error.
            get { return (RSZ_X_CONTROL_TEXT)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_CONTROL_TEXT value)
        {
            // Returns the index at which the row was placed, which is the row count before the
            // call.
            return List.Add(value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Inserts the element at a given position in the table
        /// </summary>
        /// <param name="index">Position of the element</param>
        /// <param name="value">the wanted table element</param>
        public void Insert(int index, RSZ_X_CONTROL_TEXT value)
        {
            // The index must lie between 0 and Count. Rows from that index onward move up by one.
            List.Insert(index, value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Delivers the index of an element.
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int IndexOf(RSZ_X_CONTROL_TEXT value)
        {
            // Returns -1 when the row is not in the table.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_CONTROL_TEXT value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_CONTROL_TEXT value)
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
        public void CopyTo(RSZ_X_CONTROL_TEXT[] array, int index)
        {
            // The array must have room for every row, starting at index.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
