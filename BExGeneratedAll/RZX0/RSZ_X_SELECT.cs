/*
 * Maps one flat RFC structure of sixteen fields to a .NET object, plus a typed list of such rows,
 * so the SAP connector and XmlSerializer can move them. Each property is a plain get/set over a
 * private string. Its RfcFieldAttribute fixes the RFC type, length and offset, and its XmlElement
 * attribute fixes the XML name. The fields lie back to back from offset 0 up to 116, the Length on
 * the class. In the second layout every length and offset is doubled, up to 232. The table class
 * forwards typed calls to the base class's List and names the row type it holds.
 */
namespace dramevel.bi.et.Communication.RZX0
{
    using SAP.Connector; 
    
    
    /// <summary>
    ///SAP Abap Structure RSZ_X_SELECT
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_SELECT", Length=116, Length2=232)]
    [System.Serializable()]
    public class RSZ_X_SELECT : SAPStructure
    {

		/// <summary>
		/// Every backing field starts out null and keeps exactly what was set; no setter trims,
		/// pads or checks the value against the length in its RfcFieldAttribute.
		/// </summary>
		private string _ELTUID;
		private string _IOBJNM;
		private string _SORT;
		private string _CONIOBJNM;
		private string _CONTYPE;
		private string _ACTIVE;
		private string _EXCABSREL;
		private string _CONSTSEL;
		private string _COMBINE_SELSPACE;
		private string _COMBINE_SELSTATE;
		private string _SOTP;
		private string _SORT_SELSTATE;
		private string _SOPARSEL;
		private string _EXC_NO_DISP_CELL;
		private string _EXC_DISP_TUPLE;
		private string _EXC_BEF_LISTCALC;

		/// <summary>
		/// Offsets chain with no gaps: each offset is the previous offset plus the previous length.
		/// For example, ELTUID at 0 with length 25 puts IOBJNM at 25, and 25 + 30 puts SORT at 55.
		/// Changing one Length means shifting every later Offset and the class Length, in both
		/// layouts.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ELTUID")]
        [RfcFieldAttribute(AbapName="ELTUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
		public string ELTUID
		{
			get
			{
				return _ELTUID;
			}
			set
			{
				_ELTUID = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("IOBJNM")]
        [RfcFieldAttribute(AbapName="IOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=25, Offset2=50)]
		public string IOBJNM
		{
			get
			{
				return _IOBJNM;
			}
			set
			{
				_IOBJNM = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("SORT")]
        [RfcFieldAttribute(AbapName="SORT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=55, Offset2=110)]
		public string SORT
		{
			get
			{
				return _SORT;
			}
			set
			{
				_SORT = value;
			}
		}
		
		[System.Xml.Serialization.XmlElementAttribute("CONIOBJNM")]
        [RfcFieldAttribute(AbapName="CONIOBJNM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=65, Offset2=130)]
		public string CONIOBJNM
		{
			get
			{
				return _CONIOBJNM;
			}
			set
			{
				_CONIOBJNM = value;
			}
		}

		/// <summary>
		/// CONTYPE is typed RFCTYPE_NUM but held as a string, like every NUM field here; the setter
		/// checks no digits, so the caller chooses the format.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("CONTYPE")]
        [RfcFieldAttribute(AbapName="CONTYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=95, Offset2=190)]
		public string CONTYPE
		{
			get
			{
				return _CONTYPE;
			}
			set
			{
				_CONTYPE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ACTIVE")]
        [RfcFieldAttribute(AbapName="ACTIVE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=96, Offset2=192)]
		public string ACTIVE
		{
			get
			{
				return _ACTIVE;
			}
			set
			{
				_ACTIVE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("EXCABSREL")]
        [RfcFieldAttribute(AbapName="EXCABSREL", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=97, Offset2=194)]
		public string EXCABSREL
		{
			get
			{
				return _EXCABSREL;
			}
			set
			{
				_EXCABSREL = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("CONSTSEL")]
        [RfcFieldAttribute(AbapName="CONSTSEL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=98, Offset2=196)]
		public string CONSTSEL
		{
			get
			{
				return _CONSTSEL;
			}
			set
			{
				_CONSTSEL = value;
			}
		}

		/// <summary>
		/// XmlSerializer reads and writes this property under the XmlElement name given here, which
		/// is spelled differently from the AbapName. The XML name and the RFC name are set apart,
		/// so each must be edited on its own.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("COMBINE_--5fSELSPACE")]
        [RfcFieldAttribute(AbapName="COMBINE_SELSPACE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=99, Offset2=198)]
		public string COMBINE_SELSPACE
		{
			get
			{
				return _COMBINE_SELSPACE;
			}
			set
			{
				_COMBINE_SELSPACE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("COMBINE_--5fSELSTATE")]
        [RfcFieldAttribute(AbapName="COMBINE_SELSTATE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=100, Offset2=200)]
		public string COMBINE_SELSTATE
		{
			get
			{
				return _COMBINE_SELSTATE;
			}
			set
			{
				_COMBINE_SELSTATE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("SOTP")]
        [RfcFieldAttribute(AbapName="SOTP", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=101, Offset2=202)]
		public string SOTP
		{
			get
			{
				return _SOTP;
			}
			set
			{
				_SOTP = value;
			}
		}

		/// <summary>
		/// SORT_SELSTATE is ten characters wide, so it spans 102 to 112; that is why SOPARSEL
		/// starts at 112 and not at 103.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("SORT_--5fSELSTATE")]
        [RfcFieldAttribute(AbapName="SORT_SELSTATE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=102, Offset2=204)]
		public string SORT_SELSTATE
		{
			get
			{
				return _SORT_SELSTATE;
			}
			set
			{
				_SORT_SELSTATE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("SOPARSEL")]
        [RfcFieldAttribute(AbapName="SOPARSEL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=112, Offset2=224)]
		public string SOPARSEL
		{
			get
			{
				return _SOPARSEL;
			}
			set
			{
				_SOPARSEL = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("EXC_--5fNO_--5fDISP_--5fCELL")]
        [RfcFieldAttribute(AbapName="EXC_NO_DISP_CELL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=113, Offset2=226)]
		public string EXC_NO_DISP_CELL
		{
			get
			{
				return _EXC_NO_DISP_CELL;
			}
			set
			{
				_EXC_NO_DISP_CELL = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("EXC_--5fDISP_--5fTUPLE")]
 		[RfcFieldAttribute(AbapName="EXC_DISP_TUPLE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=114, Offset2=228)]
 		public string EXC_DISP_TUPLE
		{
			get
			{
				return _EXC_DISP_TUPLE;
			}
			set
			{
				_EXC_DISP_TUPLE = value;
			}
		}

		/// <summary>
		/// Last field: offset 115 plus length 1 ends at 116, matching Length on the class. In the
		/// doubled layout, 230 plus 2 gives 232, matching Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("EXC_--5fBEF_--5fLISTCALC")]
        [RfcFieldAttribute(AbapName="EXC_BEF_LISTCALC", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=115, Offset2=230)]
		public string EXC_BEF_LISTCALC
		{
			get
			{
				return _EXC_BEF_LISTCALC;
			}
			set
			{
				_EXC_BEF_LISTCALC = value;
			}
		}

	}
	
	/// <summary>
	///SAP Abap table RSZ_X_SELECT
 	/// </summary>
	[System.Serializable()]
    public class RSZ_X_SELECTTable : SAPTable
    {
		/// <summary>
		/// Reports RSZ_X_SELECT as the row type to anything working through the SAPTable base.
		/// </summary>
		public override System.Type GetElementType ()
		{
			return typeof(RSZ_X_SELECT);
		}
		
		/// <summary>
		/// Each new row is a fresh instance whose sixteen fields are all null.
		/// </summary>
		public override object CreateNewRow()
		{
			return new RSZ_X_SELECT();
		}
		 
		/// <summary>
		/// Typed indexer
		/// </summary>
		new public RSZ_X_SELECT this[int index]
		{
			// The indexer is declared new, so it hides the base indexer instead of overriding it;
			// a call through an SAPTable reference gets the base one. The cast throws
			// InvalidCastException if the stored item is not an RSZ_X_SELECT.
			get
			{
				return (RSZ_X_SELECT)List[index];  
			}
			set
			{ 
				List[index] = value;
			}
		}

        /// <summary>
        /// Only RSZ_X_SELECT rows are accepted here; the int returned is whatever List.Add gives
        /// back.
        /// </summary>
        public int Add(RSZ_X_SELECT value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RSZ_X_SELECT value)
		{
			List.Insert(index, value);
		}

		/// <summary>
		/// RSZ_X_SELECT declares no Equals in this class, so IndexOf, Contains and Remove match
		/// rows by whatever equality List and the base type apply.
		/// </summary>
		public int IndexOf(RSZ_X_SELECT value)
		{
			return List.IndexOf(value);
		}

        public bool Contains(RSZ_X_SELECT value)
		{
			return List.Contains(value);
		}

		public void Remove(RSZ_X_SELECT value)
		{
			 List.Remove(value); 
		}

		/// <summary>
		/// Copies the rows into array starting at position index; bounds checks are left to
		/// List.CopyTo.
		/// </summary>
		public void CopyTo(RSZ_X_SELECT[] array, int index)
        {
            List.CopyTo(array, index);
        }
	}
}
