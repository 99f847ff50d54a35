namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_CTG_IPARAMS
    /// <summary>
    /// SAP Structure RSZ_X_CTG_IPARAMS (Length = 1 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_CTG_IPARAMS
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_CTG_IPARAMS", Length=1, Length2=2)]
    public class RSZ_X_CTG_IPARAMS : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// The structure holds a single one-character field, so the record is 1 character long and
        /// 2 in the second layout. The record layout is taken from the attributes, so keep the
        /// field even if nothing reads its value.
        /// </summary>
        private string _DUMMY;
    	/// <summary>
    	/// DUMMY must stay at offset 0 with length 1. Otherwise it no longer matches the length of
    	/// 1 declared on the class.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="DUMMY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
        [XmlElement("DUMMY")]
        public string DUMMY
        {
            get { return _DUMMY; }
            set { _DUMMY = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_CTG_IPARAMSTable
    /// <summary>
    ///  Structure for table element RSZ_X_CTG_IPARAMS
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_CTG_IPARAMSTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // Must name the same class that CreateNewRow returns.
            return typeof(RSZ_X_CTG_IPARAMS);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_CTG_IPARAMS element/row</returns>
        public override object CreateNewRow()
        {
              // A new row leaves DUMMY null until it is set.
              return new RSZ_X_CTG_IPARAMS();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_CTG_IPARAMS this[int index]
        {
            // This cast fails if List holds an object of another type.
            get { return (RSZ_X_CTG_IPARAMS)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_CTG_IPARAMS value)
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
        public void Insert(int index, RSZ_X_CTG_IPARAMS value)
        {
            // The index must be between 0 and Count. Later rows shift up by one.
            List.Insert(index, value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Delivers the index of an element.
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int IndexOf(RSZ_X_CTG_IPARAMS value)
        {
            // Returns -1 when the row is not found.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_CTG_IPARAMS value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_CTG_IPARAMS value)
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
        public void CopyTo(RSZ_X_CTG_IPARAMS[] array, int index)
        {
            // The array needs room for all rows starting at index.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
