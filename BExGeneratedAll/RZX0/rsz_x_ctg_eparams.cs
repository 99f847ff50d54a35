namespace dramevel.bi.et.Communication.RZX0
{
    using System;
    using System.Xml.Serialization;
    using SAP.Connector;


    #region Structures

    #region Structure RSZ_X_CTG_EPARAMS
    /// <summary>
    /// SAP Structure RSZ_X_CTG_EPARAMS (Length = 283 Byte).<br/>
    /// Mapping for ABAP structure @e RSZ_X_CTG_EPARAMS
    ///
    /// </summary>
    [Serializable]
    [RfcStructureAttribute(AbapName="RSZ_X_CTG_EPARAMS", Length=283, Length2=566)]
    public class RSZ_X_CTG_EPARAMS : SAPStructure
    {
        #region Attributes
        /// <summary>
        /// The offsets run back to back with no gaps: 0, 5, 6, 7, 17, 21, 25, 280, 281, 282. The
        /// last field is one character long, which gives the 283 in the class attribute.
        /// </summary>
        private string _SERVER_VERSION;
        private string _WAD_START_AUTH;
        private string _CTO_DLG_ACTIVE;
        private string _LOG_SYS_NAME;
        private string _MIN_WAD_VERSION;
        private string _MIN_WAD_REVISION;
        private string _HTTPS_PREFIX;
        private string _PORTAL_AVAILABLE;
        private string _BROADCASTER_AVAILABLE;
        private string _PORTAL50_AVAILABLE;
    	/// <summary>
    	/// Each XmlElement name differs from its property name and must be kept exactly as written.
    	/// Changing it would stop XML written earlier from being read back into this property.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="SERVER_VERSION", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=5, Length2=10, Offset=0, Offset2=0)]
        [XmlElement("SERVER_--5fVERSION")]
        public string SERVER_VERSION
        {
            get { return _SERVER_VERSION; }
            set { _SERVER_VERSION = value; }
        }

    	/// <summary>
    	/// This is a one-character flag. Only its first character is carried in the record.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="WAD_START_AUTH", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=5, Offset2=10)]
        [XmlElement("WAD_--5fSTART_--5fAUTH")]
        public string WAD_START_AUTH
        {
            get { return _WAD_START_AUTH; }
            set { _WAD_START_AUTH = value; }
        }

    	[RfcFieldAttribute(AbapName="CTO_DLG_ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=6, Offset2=12)]
        [XmlElement("CTO_--5fDLG_--5fACTIVE")]
        public string CTO_DLG_ACTIVE
        {
            get { return _CTO_DLG_ACTIVE; }
            set { _CTO_DLG_ACTIVE = value; }
        }

    	/// <summary>
    	/// LOG_SYS_NAME holds 10 characters at offset 7. 7 + 10 = 17, which is where
    	/// MIN_WAD_VERSION begins.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="LOG_SYS_NAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=7, Offset2=14)]
        [XmlElement("LOG_--5fSYS_--5fNAME")]
        public string LOG_SYS_NAME
        {
            get { return _LOG_SYS_NAME; }
            set { _LOG_SYS_NAME = value; }
        }

    	/// <summary>
    	/// This is a NUM field. It is carried as a string of digits, four wide, so leading zeros
    	/// stay part of the value and it is not an integer on the wire.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="MIN_WAD_VERSION", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=17, Offset2=34)]
        [XmlElement("MIN_--5fWAD_--5fVERSION")]
        public string MIN_WAD_VERSION
        {
            get { return _MIN_WAD_VERSION; }
            set { _MIN_WAD_VERSION = value; }
        }

    	/// <summary>
    	/// MIN_WAD_REVISION is also a four-digit NUM text. 21 + 4 = 25, which is where HTTPS_PREFIX
    	/// begins.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="MIN_WAD_REVISION", RfcType=RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=21, Offset2=42)]
        [XmlElement("MIN_--5fWAD_--5fREVISION")]
        public string MIN_WAD_REVISION
        {
            get { return _MIN_WAD_REVISION; }
            set { _MIN_WAD_REVISION = value; }
        }

    	/// <summary>
    	/// HTTPS_PREFIX is the widest field, 255 characters from offset 25. It ends at 280, so the
    	/// three flags after it begin at 280, 281 and 282.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="HTTPS_PREFIX", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=25, Offset2=50)]
        [XmlElement("HTTPS_--5fPREFIX")]
        public string HTTPS_PREFIX
        {
            get { return _HTTPS_PREFIX; }
            set { _HTTPS_PREFIX = value; }
        }

    	/// <summary>
    	/// In the second layout the offset is 280 × 2 = 560. The two flags after it follow at 562
    	/// and 564.
    	/// </summary>
    	[RfcFieldAttribute(AbapName="PORTAL_AVAILABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=280, Offset2=560)]
        [XmlElement("PORTAL_--5fAVAILABLE")]
        public string PORTAL_AVAILABLE
        {
            get { return _PORTAL_AVAILABLE; }
            set { _PORTAL_AVAILABLE = value; }
        }

    	[RfcFieldAttribute(AbapName="BROADCASTER_AVAILABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=281, Offset2=562)]
        [XmlElement("BROADCASTER_--5fAVAILABLE")]
        public string BROADCASTER_AVAILABLE
        {
            get { return _BROADCASTER_AVAILABLE; }
            set { _BROADCASTER_AVAILABLE = value; }
        }

    	[RfcFieldAttribute(AbapName="PORTAL50_AVAILABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=282, Offset2=564)]
        [XmlElement("PORTAL50_--5fAVAILABLE")]
        public string PORTAL50_AVAILABLE
        {
            get { return _PORTAL50_AVAILABLE; }
            set { _PORTAL50_AVAILABLE = value; }
        }
        #endregion
    }
    #endregion
    #endregion

    #region Tables

    #region Table RSZ_X_CTG_EPARAMSTable
    /// <summary>
    ///  Structure for table element RSZ_X_CTG_EPARAMS
    ///
    ///
    /// </summary>
    [Serializable]
    public class RSZ_X_CTG_EPARAMSTable: SAPTable
    {
        #region Methods

        /// <summary>
        ///  Return the element type.
        /// </summary>
        /// <returns>Returns the type of the structure belonging to the table</returns>
        public override Type GetElementType()
        {
            // This must match the class built in CreateNewRow, so that rows the connector creates
            // and rows read through the indexer have the same type.
            return typeof(RSZ_X_CTG_EPARAMS);
        }

        /// <summary>
        ///  Create a new row
        /// </summary>
        /// <returns>Returns a new RSZ_X_CTG_EPARAMS element/row</returns>
        public override object CreateNewRow()
        {
              return new RSZ_X_CTG_EPARAMS();
        }
        #endregion

        #region Accessing inner elements
        /// <summary>
        /// Indexer method
        /// </summary>
        /// <param name="index">table index</param>
        /// <returns>An element of the Table</returns>
        public RSZ_X_CTG_EPARAMS this[int index]
        {
            // A cast error is raised here if List holds anything other than RSZ_X_CTG_EPARAMS.
            get { return (RSZ_X_CTG_EPARAMS)List[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>Returns the number of the element</returns>
        public int Add(RSZ_X_CTG_EPARAMS value)
        {
            return List.Add(value);
        }

        /// <summary>
        /// Standard method.
        ///
        /// Inserts the element at a given position in the table
        /// </summary>
        /// <param name="index">Position of the element</param>
        /// <param name="value">the wanted table element</param>
        public void Insert(int index, RSZ_X_CTG_EPARAMS value)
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
        public int IndexOf(RSZ_X_CTG_EPARAMS value)
        {
            // Returns -1 when the value is absent.
            return List.IndexOf(value);
        }

        /// <summary>
        /// Standard method
        /// </summary>
        /// <param name="value">the wanted table element</param>
        /// <returns>true: if the value is part of the table</returns>
        public bool Contains(RSZ_X_CTG_EPARAMS value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Standard method
        ///
        /// Deletes an element from the table
        /// </summary>
        /// <param name="value">the wanted table element</param>
        public void Remove(RSZ_X_CTG_EPARAMS value)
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
        public void CopyTo(RSZ_X_CTG_EPARAMS[] array, int index)
        {
            // The destination array needs Count free slots from index onward.
            List.CopyTo(array, index);
        }
        #endregion
    }
    #endregion
    #endregion
}
