using SAP.Connector;
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0
{

    // <summary>
    /// Table Type: RSZX_VALUES
    /// </summary>
    [Serializable]
    public class RSZX_VALUESTable : SAP.Connector.SAPTable
    {
        /// <summary>
        /// Returns the SAPStructure element type.
        /// </summary>
        /// <returns></returns>
        public override Type GetElementType()
        {
            // The connector uses this type to marshal each row, so it must match the row class the
            // table holds.
            return typeof(RSZX_VALUES);
        }

        /// <summary>
        /// Generates a new row that can be added to the table.
        /// </summary>
        /// <returns></returns>
        public override object CreateNewRow()
        {
            // This returns a detached row with all fields null; the caller adds it to the table.
            return new RSZX_VALUES();
        }

        /// <summary>
        /// Gets or sets an item a specific index.
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        public RSZX_VALUES this[int index]
        {
            get
            {
                // The cast fails with InvalidCastException if a row of another type was placed in
                // the list through the untyped interface.
                return ((RSZX_VALUES)(List[index]));
            }
            set
            {
                // An index outside 0 to Count-1 throws ArgumentOutOfRangeException; this setter
                // replaces an existing row and never appends one.
                List[index] = value;
            }
        }

        /// <summary>
        /// Adds a new RSZX_VALUES to the table.
        /// </summary>
        /// <param name="value">RSZX_VALUES to append.</param>
        /// <returns>zero-based index of appended element</returns>
        public int Add(RSZX_VALUES value)
        {
            // The row is stored by reference, so later changes to the object show up in the table.
            return List.Add(value);
        }

        /// <summary>
        /// Inserts an RSZX_VALUES to a specified position within the table.
        /// </summary>
        /// <param name="index">Position.</param>
        /// <param name="value">RSZX_VALUES to insert.</param>
        public void Insert(int index, RSZX_VALUES value)
        {
            // Index may equal Count to append; anything larger throws ArgumentOutOfRangeException.
            List.Insert(index, value);
        }

        /// <summary>
        /// Determines the index of a specific RSZX_VALUES in the table.
        /// </summary>
        /// <param name="value">RSZX_VALUES to find.</param>
        /// <returns>zero-based index of found element -1 if not found</returns>
        public int IndexOf(RSZX_VALUES value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Determines if the RSZX_VALUES exists within the table.
        /// </summary>
        /// <param name="value">RSZX_VALUES to check for.</param>
        /// <returns>true if RSZX_VALUES exists</returns>
        public bool Contains(RSZX_VALUES value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Removes a RSZX_VALUES from the table.
        /// </summary>
        /// <param name="value">RSZX_VALUES to remove.</param>
        public void Remove(RSZX_VALUES value)
        {
            // The underlying collection throws ArgumentException when the row is not in the table,
            // rather than ignoring it.
            List.Remove(value);
        }

        /// <summary>
        /// Copies the table into an array, starting at the given index
        /// </summary>
        /// <param name="array">Target array</param>
        public void CopyTo(RSZX_VALUES[] array, int index)
        {
            // This throws if the array has fewer than index + Count free slots from index onward.
            List.CopyTo(array, index);
        }
    }

    /// <summary>
    /// Structure: RSZX_VARIABLES
    /// 
    ///</summary>
    [Serializable()]
    [RfcStructureAttribute(AbapName = "RSZX_VARIABLES", Length = 168, Length2 = 336)]
    public class RSZX_VARIABLES : SAPStructure
    {

        /// <summary>
        /// RSZX_VARIABLES.VARUNIID
        /// </summary>
        private string _VARUNIID;

        /// <summary>
        /// RSZX_VARIABLES.VNAM
        /// </summary>
        private string _VNAM;

        /// <summary>
        /// RSZX_VARIABLES.TEXT
        /// </summary>
        private string _TEXT;

        /// <summary>
        /// RSZX_VARIABLES.ICONID
        /// </summary>
        private string _ICONID;

        /// <summary>
        /// RSZX_VARIABLES.VPARSEL
        /// </summary>
        private string _VPARSEL;

        /// <summary>
        /// RSZX_VARIABLES.VERSION
        /// </summary>
        private string _VERSION;

        /// <summary>
        /// RSZX_VARIABLES.CONTEXT_FREE
        /// </summary>
        private string _CONTEXT_FREE;

        /// <summary>
        /// RSZX_VARIABLES.VARINPUT
        /// </summary>
        private string _VARINPUT;

        /// <summary>
        /// RSZX_VARIABLES.IOBJNM
        /// </summary>
        private string _IOBJNM;

        /// <summary>
        /// Gets or sets the field VARUNIID
        /// </summary>
        [XmlElement("VARUNIID")]
        [RfcFieldAttribute(AbapName = "VARUNIID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
        public string VARUNIID
        {
            // The fields tile the row without gaps: each Offset is the previous Offset plus
            // Length, for example 0+25=25 for VNAM and 25+30=55 for TEXT. The double-byte Offset2
            // and Length2 are always twice the single-byte values.
            get
            {
                return this._VARUNIID;
            }
            set
            {
                this._VARUNIID = value;
            }
        }

        /// <summary>
        /// Gets or sets the field VNAM
        /// </summary>
        [RfcFieldAttribute(AbapName = "VNAM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 25, Offset2 = 50)]
        [XmlElement("VNAM")]
        public string VNAM
        {
            // VNAM occupies 30 characters starting at offset 25, right after the 25-character
            // VARUNIID.
            get
            {
                return this._VNAM;
            }
            set
            {
                this._VNAM = value;
            }
        }

        /// <summary>
        /// Gets or sets the field TEXT
        /// </summary>
        [XmlElement("TEXT")]
        [RfcFieldAttribute(AbapName = "TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 55, Offset2 = 110)]
        public string TEXT
        {
            // TEXT is the widest field: 60 characters at offset 55, ending at 115, where ICONID
            // starts.
            get
            {
                return this._TEXT;
            }
            set
            {
                this._TEXT = value;
            }
        }

        /// <summary>
        /// Gets or sets the field ICONID
        /// </summary>
        [XmlElement("ICONID")]
        [RfcFieldAttribute(AbapName = "ICONID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 115, Offset2 = 230)]
        public string ICONID
        {
            // ICONID starts at offset 115 (55+60) and ends at 125, where VPARSEL begins.
            get
            {
                return this._ICONID;
            }
            set
            {
                this._ICONID = value;
            }
        }

        /// <summary>
        /// Gets or sets the field VPARSEL
        /// </summary>
        [RfcFieldAttribute(AbapName = "VPARSEL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 125, Offset2 = 250)]
        [XmlElement("VPARSEL")]
        public string VPARSEL
        {
            // This is a one-character flag at offset 125 (250 double-byte). Strings longer than
            // Length do not fit the fixed slot.
            get
            {
                return this._VPARSEL;
            }
            set
            {
                this._VPARSEL = value;
            }
        }

        /// <summary>
        /// Gets or sets the field VERSION
        /// </summary>
        [XmlElement("VERSION")]
        [RfcFieldAttribute(AbapName = "VERSION", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 126, Offset2 = 252)]
        public string VERSION
        {
            // VERSION fills offsets 126 to 135 (252 to 271 double-byte), between the VPARSEL and
            // CONTEXT_FREE flags.
            get
            {
                return this._VERSION;
            }
            set
            {
                this._VERSION = value;
            }
        }

        /// <summary>
        /// Gets or sets the field CONTEXT_FREE
        /// </summary>
        [XmlElement("CONTEXT_--5fFREE")]
        [RfcFieldAttribute(AbapName = "CONTEXT_FREE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 136, Offset2 = 272)]
        public string CONTEXT_FREE
        {
            // The XML element name differs from the property name. The serializer writes and reads
            // exactly this name, so changing it changes the XML shape that stored or exchanged
            // documents must match.
            get
            {
                return this._CONTEXT_FREE;
            }
            set
            {
                this._CONTEXT_FREE = value;
            }
        }

        /// <summary>
        /// Gets or sets the field VARINPUT
        /// </summary>
        [XmlElement("VARINPUT")]
        [RfcFieldAttribute(AbapName = "VARINPUT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 137, Offset2 = 274)]
        public string VARINPUT
        {
            // This is a one-character field at offset 137 (274 double-byte), placed right after
            // CONTEXT_FREE at 136.
            get
            {
                return this._VARINPUT;
            }
            set
            {
                this._VARINPUT = value;
            }
        }

        /// <summary>
        /// Gets or sets the field IOBJNM
        /// </summary>
        [RfcFieldAttribute(AbapName = "IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 138, Offset2 = 276)]
        [XmlElement("IOBJNM")]
        public string IOBJNM
        {
            // IOBJNM ends the row: offset 138 plus length 30 gives 168, and 276 plus 60 gives 336,
            // matching the structure's Length and Length2. Adding or widening a field means
            // updating the structure lengths as well.
            get
            {
                return this._IOBJNM;
            }
            set
            {
                this._IOBJNM = value;
            }
        }
    }

    // <summary>
    /// Table Type: RSZX_VARIABLES
    /// </summary>
    [Serializable]
    public class RSZX_VARIABLESTable : SAP.Connector.SAPTable
    {
        /// <summary>
        /// Returns the SAPStructure element type.
        /// </summary>
        /// <returns></returns>
        public override Type GetElementType()
        {
            // The connector uses this type to marshal each row, so it must match the row class the
            // table holds.
            return typeof(RSZX_VARIABLES);
        }

        /// <summary>
        /// Generates a new row that can be added to the table.
        /// </summary>
        /// <returns></returns>
        public override object CreateNewRow()
        {
            // This returns a detached row with all fields null; the caller adds it to the table.
            return new RSZX_VARIABLES();
        }

        /// <summary>
        /// Gets or sets an item a specific index.
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        public RSZX_VARIABLES this[int index]
        {
            get
            {
                // The cast fails with InvalidCastException if a row of another type was placed in
                // the list through the untyped interface.
                return ((RSZX_VARIABLES)(List[index]));
            }
            set
            {
                List[index] = value;
            }
        }

        /// <summary>
        /// Adds a new RSZX_VARIABLES to the table.
        /// </summary>
        /// <param name="value">RSZX_VARIABLES to append.</param>
        /// <returns>zero-based index of appended element</returns>
        public int Add(RSZX_VARIABLES value)
        {
            // The row is stored by reference, so later changes to the object show up in the table.
            return List.Add(value);
        }

        /// <summary>
        /// Inserts an RSZX_VARIABLES to a specified position within the table.
        /// </summary>
        /// <param name="index">Position.</param>
        /// <param name="value">RSZX_VARIABLES to insert.</param>
        public void Insert(int index, RSZX_VARIABLES value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Determines the index of a specific RSZX_VARIABLES in the table.
        /// </summary>
        /// <param name="value">RSZX_VARIABLES to find.</param>
        /// <returns>zero-based index of found element -1 if not found</returns>
        public int IndexOf(RSZX_VARIABLES value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Determines if the RSZX_VARIABLES exists within the table.
        /// </summary>
        /// <param name="value">RSZX_VARIABLES to check for.</param>
        /// <returns>true if RSZX_VARIABLES exists</returns>
        public bool Contains(RSZX_VARIABLES value)
        {
            // The lookup uses the row's Equals, so duplicates are allowed and only the first match
            // counts.
            return List.Contains(value);
        }

        /// <summary>
        /// Removes a RSZX_VARIABLES from the table.
        /// </summary>
        /// <param name="value">RSZX_VARIABLES to remove.</param>
        public void Remove(RSZX_VARIABLES value)
        {
            // The underlying collection throws ArgumentException when the row is not in the table,
            // rather than ignoring it.
            List.Remove(value);
        }

        /// <summary>
        /// Copies the table into an array, starting at the given index
        /// </summary>
        /// <param name="array">Target array</param>
        public void CopyTo(RSZX_VARIABLES[] array, int index)
        {
            // This throws if the array has fewer than index + Count free slots from index onward.
            List.CopyTo(array, index);
        }
    }
}
