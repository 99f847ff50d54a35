namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_DIMET
    /// <summary>
    /// SAP Structure RSZ_X_DIMET (Length = 120 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_DIMET
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_DIMET", Length=120, Length2=240)]
    public class RSZ_X_DIMET : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// The record is 30 + 30 + 60 = 120 characters, or 240 bytes at two bytes per character.
        /// These totals must match the class attribute.
        /// </summary>
        private string _INFOCUBE;
        private string _DIMENSION;
        private string _TXTLG;
    	/// <summary>
    	/// INFOCUBE fills positions 0 to 29. Changing its length means moving the offsets of both
    	/// fields after it.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="INFOCUBE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
        [XmlElement("INFOCUBE")]
        public string INFOCUBE
        {
            get { return _INFOCUBE; }
            set { _INFOCUBE = value; }
        }

    	/// <summary>
    	/// DIMENSION begins right after INFOCUBE, at 30 (60 in the second layout).
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DIMENSION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
        [XmlElement("DIMENSION")]
        public string DIMENSION
        {
            get { return _DIMENSION; }
            set { _DIMENSION = value; }
        }

    	/// <summary>
    	/// TXTLG is the last field, at 60 with a width of 60, and it ends at the 120 declared for
    	/// the record.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="TXTLG", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=60, Offset2=120)]
        [XmlElement("TXTLG")]
        public string TXTLG
        {
            get { return _TXTLG; }
            set { _TXTLG = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_DIMETTable
    /// <summary>
    ///  Structure for table element RSZ_X_DIMET
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_DIMETTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // Must name the same class that CreateNewRow builds.
            return typeof(RSZ_X_DIMET);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_DIMET element/row</returns>
        public override object CreateNewRow()
        {
              // Each new row starts with all three texts null.
              return new RSZ_X_DIMET();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_DIMET this[int index]
        {
            // This cast fails if List holds an object of another type.
            get { return (RSZ_X_DIMET)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_DIMET value)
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
        public void Insert(int index, RSZ_X_DIMET value)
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
        public int IndexOf(RSZ_X_DIMET value)
        {
            // Returns -1 when the row is absent.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_DIMET value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_DIMET value)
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
        public void CopyTo(RSZ_X_DIMET[] array, int index)
        {
            // The destination array must have room for Count items from index onward.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
