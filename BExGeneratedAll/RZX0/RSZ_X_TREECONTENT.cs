/*
 * Maps one flat RFC structure of twenty-five character fields to a .NET object, plus a typed list
 * of such rows. The structure is 489 characters long in the first layout and 978 in the doubled
 * one. Every property is a plain get/set over a private string, and its RfcFieldAttribute gives
 * its type, length and offset. The fields run back to back with no gaps, so each offset equals the
 * previous offset plus the previous length. The table class passes typed calls through to the base
 * class's List and tells the base which row type it holds.
 */
namespace dramevel.bi.et.Communication.RZX0
{
	using SAP.Connector; 
	
	
	/// <summary>
	///SAP Abap Structure RSZ_X_TREECONTENT
	/// </summary>
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_TREECONTENT", Length=489, Length2=978)]
	[System.Serializable()]
	public class RSZ_X_TREECONTENT : SAPStructure
	{

		/// <summary>
		/// Each backing field is null until set and stores the value unchanged; nothing here
		/// enforces the lengths declared in the attributes.
		/// </summary>
		private string _ICONID;
		private string _DISABLED_ICONID;
		private string _RBKEY;
		private string _RELKEY;
		private string _NODETYPE;
		private string _TECHNAME;
		private string _TEXT;
		private string _HIDDEN_REPORT;
		private string _TEXT_FROM;
		private string _TEXT_TO;
		private string _TECHNAME_FROM;
		private string _TECHNAME_TO;
		private string _HIDDEN;
		private string _DISABLED;
		private string _ISFOLDER;
		private string _EXPANDED;
		private string _EXPANDER;
		private string _GUID;
		private string _ALERT_ICONID;
		private string _RED;
		private string _YELLOW;
		private string _GREEN;
		private string _QUERY_GENUID;
		private string _INFOPROVIDER;
		private string _INFOPROVIDER_TEXT;

		/// <summary>
		/// Every field in this structure is RFCTYPE_CHAR. The chain starts here: ICONID at 0 with
		/// length 10 puts DISABLED_ICONID at 10, and in the doubled layout at 20.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ICONID")]
        [RfcFieldAttribute(AbapName="ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=0, Offset2=0)]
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

		[System.Xml.Serialization.XmlElementAttribute("DISABLED_--5fICONID")]
        [RfcFieldAttribute(AbapName="DISABLED_ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=10, Offset2=20)]
		public string DISABLED_ICONID
		{
			get
			{
				return _DISABLED_ICONID;
			}
			set
			{
				_DISABLED_ICONID = value;
			}
		}

		/// <summary>
		/// RBKEY and RELKEY share a length of 12, at 20 and 32; RELKEY starts exactly where RBKEY
		/// ends, and NODETYPE follows at 44.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("RBKEY")]
        [RfcFieldAttribute(AbapName="RBKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=20, Offset2=40)]
		public string RBKEY
		{
			get
			{
				return _RBKEY;
			}
			set
			{
				_RBKEY = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("RELKEY")]
        [RfcFieldAttribute(AbapName="RELKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=32, Offset2=64)]
		public string RELKEY
		{
			get
			{
				return _RELKEY;
			}
			set
			{
				_RELKEY = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("NODETYPE")]
        [RfcFieldAttribute(AbapName="NODETYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=44, Offset2=88)]
		public string NODETYPE
		{
			get
			{
				return _NODETYPE;
			}
			set
			{
				_NODETYPE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("TECHNAME")]
        [RfcFieldAttribute(AbapName="TECHNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=48, Offset2=96)]
		public string TECHNAME
		{
			get
			{
				return _TECHNAME;
			}
			set
			{
				_TECHNAME = value;
			}
		}

		/// <summary>
		/// TEXT is 59 characters wide, so 80 + 59 puts HIDDEN_REPORT at 139 (278 doubled). Changing
		/// this width shifts every field after it.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TEXT")]
        [RfcFieldAttribute(AbapName="TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=59, Length2=118, Offset=80, Offset2=160)]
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

		[System.Xml.Serialization.XmlElementAttribute("HIDDEN_--5fREPORT")]
        [RfcFieldAttribute(AbapName="HIDDEN_REPORT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=139, Offset2=278)]
		public string HIDDEN_REPORT
		{
			get
			{
				return _HIDDEN_REPORT;
			}
			set
			{
				_HIDDEN_REPORT = value;
			}
		}

		/// <summary>
		/// TEXT_FROM and TEXT_TO share TEXT's width of 59. They sit at 140 and 199 and end at 258,
		/// where TECHNAME_FROM begins.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TEXT_--5fFROM")]
        [RfcFieldAttribute(AbapName="TEXT_FROM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=59, Length2=118, Offset=140, Offset2=280)]
		public string TEXT_FROM
		{
			get
			{
				return _TEXT_FROM;
			}
			set
			{
				_TEXT_FROM = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("TEXT_--5fTO")]
        [RfcFieldAttribute(AbapName="TEXT_TO", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=59, Length2=118, Offset=199, Offset2=398)]
		public string TEXT_TO
		{
			get
			{
				return _TEXT_TO;
			}
			set
			{
				_TEXT_TO = value;
			}
		}

		/// <summary>
		/// TECHNAME_FROM and TECHNAME_TO match TECHNAME's 32 characters: 258 + 32 = 290 and 290 +
		/// 32 = 322.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("TECHNAME_--5fFROM")]
        [RfcFieldAttribute(AbapName="TECHNAME_FROM", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=258, Offset2=516)]
		public string TECHNAME_FROM
		{
			get
			{
				return _TECHNAME_FROM;
			}
			set
			{
				_TECHNAME_FROM = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("TECHNAME_--5fTO")]
        [RfcFieldAttribute(AbapName="TECHNAME_TO", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=32, Length2=64, Offset=290, Offset2=580)]
		public string TECHNAME_TO
		{
			get
			{
				return _TECHNAME_TO;
			}
			set
			{
				_TECHNAME_TO = value;
			}
		}

		/// <summary>
		/// Five one-character fields follow, at offsets 322 to 326. The setters accept strings of
		/// any length, so holding each to one character is up to the caller.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
        [RfcFieldAttribute(AbapName="HIDDEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=322, Offset2=644)]
		public string HIDDEN
		{
			get
			{
				return _HIDDEN;
			}
			set
			{
				_HIDDEN = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("DISABLED")]
        [RfcFieldAttribute(AbapName="DISABLED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=323, Offset2=646)]
		public string DISABLED
		{
			get
			{
				return _DISABLED;
			}
			set
			{
				_DISABLED = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ISFOLDER")]
        [RfcFieldAttribute(AbapName="ISFOLDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=324, Offset2=648)]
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

		[System.Xml.Serialization.XmlElementAttribute("EXPANDED")]
        [RfcFieldAttribute(AbapName="EXPANDED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=325, Offset2=650)]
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

		[System.Xml.Serialization.XmlElementAttribute("EXPANDER")]
        [RfcFieldAttribute(AbapName="EXPANDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=326, Offset2=652)]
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

		/// <summary>
		/// GUID is 25 characters wide at 327, ending at 352 where ALERT_ICONID begins. QUERY_GENUID
		/// later uses the same width, 374 + 25 = 399.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("GUID")]
        [RfcFieldAttribute(AbapName="GUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=327, Offset2=654)]
		public string GUID
		{
			get
			{
				return _GUID;
			}
			set
			{
				_GUID = value;
			}
		}

		/// <summary>
		/// The XmlElement name here is spelled differently from the AbapName. XmlSerializer uses
		/// the former, and the RFC mapping uses the latter, so renaming one does not rename the
		/// other.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ALERT_--5fICONID")]
        [RfcFieldAttribute(AbapName="ALERT_ICONID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=10, Length2=20, Offset=352, Offset2=704)]
		public string ALERT_ICONID
		{
			get
			{
				return _ALERT_ICONID;
			}
			set
			{
				_ALERT_ICONID = value;
			}
		}

		/// <summary>
		/// RED, YELLOW and GREEN are four characters each, packed at 362, 366 and 370. Reorder them
		/// only together with their offsets.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("RED")]
        [RfcFieldAttribute(AbapName="RED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=362, Offset2=724)]
		public string RED
		{
			get
			{
				return _RED;
			}
			set
			{
				_RED = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("YELLOW")]
        [RfcFieldAttribute(AbapName="YELLOW", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=366, Offset2=732)]
		public string YELLOW
		{
			get
			{
				return _YELLOW;
			}
			set
			{
				_YELLOW = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("GREEN")]
        [RfcFieldAttribute(AbapName="GREEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=4, Length2=8, Offset=370, Offset2=740)]
		public string GREEN
		{
			get
			{
				return _GREEN;
			}
			set
			{
				_GREEN = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("QUERY_--5fGENUID")]
        [RfcFieldAttribute(AbapName="QUERY_GENUID", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=374, Offset2=748)]
		public string QUERY_GENUID
		{
			get
			{
				return _QUERY_GENUID;
			}
			set
			{
				_QUERY_GENUID = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("INFOPROVIDER")]
        [RfcFieldAttribute(AbapName="INFOPROVIDER", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=399, Offset2=798)]
		public string INFOPROVIDER
		{
			get
			{
				return _INFOPROVIDER;
			}
			set
			{
				_INFOPROVIDER = value;
			}
		}

		/// <summary>
		/// Last field: 429 + 60 = 489, the Length on the class. Doubled, 858 + 120 = 978, the
		/// Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("INFOPROVIDER_--5fTEXT")]
        [RfcFieldAttribute(AbapName="INFOPROVIDER_TEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=429, Offset2=858)]
		public string INFOPROVIDER_TEXT
		{
			get
			{
				return _INFOPROVIDER_TEXT;
			}
			set
			{
				_INFOPROVIDER_TEXT = value;
			}
		}

	}
	
	/// <summary>
	///SAP Abap table RSZ_X_TREECONTENT
 	/// </summary>
	[System.Serializable()]
	public class RSZ_X_TREECONTENTTable : SAPTable
    {
		/// <summary>
		/// Names RSZ_X_TREECONTENT as the row type for code working through the SAPTable base.
		/// </summary>
		public override System.Type GetElementType ()
		{
			return typeof(RSZ_X_TREECONTENT);
		}
		
		/// <summary>
		/// A new row starts with all twenty-five fields null.
		/// </summary>
		public override object CreateNewRow()
		{
			return new RSZ_X_TREECONTENT();
		}
		 
		/// <summary>
		/// Typed indexer
		/// </summary>
		new public RSZ_X_TREECONTENT this[int index]
		{
			// Declared new, this indexer hides the base indexer; callers holding an SAPTable
			// reference get the untyped base one. The cast fails with InvalidCastException if List
			// holds any other type.
			get
			{
				return (RSZ_X_TREECONTENT)List[index];  
			}
			set
			{ 
				List[index] = value;
			}
		}

		/// <summary>
		/// Only RSZ_X_TREECONTENT values can be passed; the return value is the int given back by
		/// List.Add.
		/// </summary>
		public int Add(RSZ_X_TREECONTENT value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RSZ_X_TREECONTENT value)
		{
			List.Insert(index, value);
		}

        /// <summary>
        /// No Equals is declared in this class, so IndexOf, Contains and Remove depend on the
        /// equality that List and the base type apply.
        /// </summary>
        public int IndexOf(RSZ_X_TREECONTENT value)
		{
			return List.IndexOf(value);
		}

        public bool Contains(RSZ_X_TREECONTENT value)
		{
			return List.Contains(value);
		}

		public void Remove(RSZ_X_TREECONTENT value)
		{
			 List.Remove(value); 
		}

		/// <summary>
		/// Bounds and null checks on array and index are left to List.CopyTo.
		/// </summary>
		public void CopyTo(RSZ_X_TREECONTENT[] array, int index)
        {
            List.CopyTo(array, index);
        }

	}
}
