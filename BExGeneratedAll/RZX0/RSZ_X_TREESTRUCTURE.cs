/*
 * Maps one flat RFC structure of fourteen fields, 144 characters in the first layout and 288 in
 * the doubled one, to a .NET object, with a typed list of such rows. Properties are plain get/set
 * pairs over private strings. The RfcFieldAttribute on each gives its RFC type, length and offset,
 * and the fields run back to back with no gaps. The table class forwards typed calls to the base
 * class's List.
 */
namespace dramevel.bi.et.Communication.RZX0
{
	using SAP.Connector; 
	
	
	/// <summary>
	///SAP Abap Structure RSZ_X_TREESTRUCTURE
	/// </summary>
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_TREESTRUCTURE", Length=144, Length2=288)]
	[System.Serializable()]
	public class RSZ_X_TREESTRUCTURE : SAPStructure
	{

		/// <summary>
		/// Backing fields start null and keep whatever is assigned; no setter checks the value
		/// against its declared length or type.
		/// </summary>
		private string _TABLENAME;
		private string _ITEMKEY;
		private string _ITEMTEXT;
		private string _ITEMTYPE;
		private string _COLINDEX;
		private string _HIDDEN;
		private string _EDITABLE;
		private string _EXPAND_ON_DBLCLK;
		private string _DISABLED;
		private string _FOCUS;
		private string _ALIGN;
		private string _WIDTH;
		private string _MINWIDTH;
		private string _MAXWIDTH;

		[System.Xml.Serialization.XmlElementAttribute("TABLENAME")]
        [RfcFieldAttribute(AbapName="TABLENAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
		public string TABLENAME
		{
			get
			{
				return _TABLENAME;
			}
			set
			{
				_TABLENAME = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ITEMKEY")]
        [RfcFieldAttribute(AbapName="ITEMKEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=30, Offset2=60)]
		public string ITEMKEY
		{
			get
			{
				return _ITEMKEY;
			}
			set
			{
				_ITEMKEY = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ITEMTEXT")]
        [RfcFieldAttribute(AbapName="ITEMTEXT", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=42, Offset2=84)]
		public string ITEMTEXT
		{
			get
			{
				return _ITEMTEXT;
			}
			set
			{
				_ITEMTEXT = value;
			}
		}

		/// <summary>
		/// ITEMTYPE is RFCTYPE_NUM but held as a string; the setter accepts any text, so keeping it
		/// to one digit is up to the caller.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("ITEMTYPE")]
        [RfcFieldAttribute(AbapName="ITEMTYPE", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=102, Offset2=204)]
		public string ITEMTYPE
		{
			get
			{
				return _ITEMTYPE;
			}
			set
			{
				_ITEMTYPE = value;
			}
		}

		/// <summary>
		/// COLINDEX is five NUM characters wide: 103 + 5 puts HIDDEN at 108, or 216 doubled.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("COLINDEX")]
        [RfcFieldAttribute(AbapName="COLINDEX", RfcType=RFCTYPE.RFCTYPE_NUM, Length=5, Length2=10, Offset=103, Offset2=206)]
		public string COLINDEX
		{
			get
			{
				return _COLINDEX;
			}
			set
			{
				_COLINDEX = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("HIDDEN")]
        [RfcFieldAttribute(AbapName="HIDDEN", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=108, Offset2=216)]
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

		[System.Xml.Serialization.XmlElementAttribute("EDITABLE")]
        [RfcFieldAttribute(AbapName="EDITABLE", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=109, Offset2=218)]
		public string EDITABLE
		{
			get
			{
				return _EDITABLE;
			}
			set
			{
				_EDITABLE = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("EXPAND_--5fON_--5fDBLCLK")]
        [RfcFieldAttribute(AbapName="EXPAND_ON_DBLCLK", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=110, Offset2=220)]
		public string EXPAND_ON_DBLCLK
		{
			get
			{
				return _EXPAND_ON_DBLCLK;
			}
			set
			{
				_EXPAND_ON_DBLCLK = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("DISABLED")]
        [RfcFieldAttribute(AbapName="DISABLED", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=111, Offset2=222)]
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

		[System.Xml.Serialization.XmlElementAttribute("FOCUS")]
        [RfcFieldAttribute(AbapName="FOCUS", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=112, Offset2=224)]
		public string FOCUS
		{
			get
			{
				return _FOCUS;
			}
			set
			{
				_FOCUS = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ALIGN")]
        [RfcFieldAttribute(AbapName="ALIGN", RfcType=RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=113, Offset2=226)]
		public string ALIGN
		{
			get
			{
				return _ALIGN;
			}
			set
			{
				_ALIGN = value;
			}
		}

		/// <summary>
		/// WIDTH, MINWIDTH and MAXWIDTH are each ten NUM characters, packed at 114, 124 and 134.
		/// They are held as strings, so any numeric comparison between them must parse them first.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("WIDTH")]
		[RfcFieldAttribute(AbapName="WIDTH", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=114, Offset2=228)]
		public string WIDTH
		{
			get
			{
				return _WIDTH;
			}
			set
			{
				_WIDTH = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("MINWIDTH")]
 		[RfcFieldAttribute(AbapName="MINWIDTH", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=124, Offset2=248)]
 		public string MINWIDTH
		{
			get
			{
				return _MINWIDTH;
			}
			set
			{
				_MINWIDTH = value;
			}
		}

		/// <summary>
		/// Last field: 134 + 10 = 144, the Length on the class; doubled, 268 + 20 = 288, the
		/// Length2.
		/// </summary>
		[System.Xml.Serialization.XmlElementAttribute("MAXWIDTH")]
 		[RfcFieldAttribute(AbapName="MAXWIDTH", RfcType=RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=134, Offset2=268)]
 		public string MAXWIDTH
		{
			get
			{
				return _MAXWIDTH;
			}
			set
			{
				_MAXWIDTH = value;
			}
		}

	}
	
	/// <summary>
	///SAP Abap table RSZ_X_TREESTRUCTURE
 	/// </summary>
	[System.Serializable()]
	public class RSZ_X_TREESTRUCTURETable : SAPTable
    {
		/// <summary>
		/// Tells code working through the SAPTable base that rows are RSZ_X_TREESTRUCTURE.
		/// </summary>
		public override System.Type GetElementType ()
		{
			return typeof(RSZ_X_TREESTRUCTURE);
		}
		
		/// <summary>
		/// A new row has all fourteen fields null.
		/// </summary>
		public override object CreateNewRow()
		{
			return new RSZ_X_TREESTRUCTURE();
		}
		 
		/// <summary>
		/// Typed indexer
		/// </summary>
		new public RSZ_X_TREESTRUCTURE this[int index]
		{
			// The new indexer hides the base one rather than overriding it, so only callers typed
			// as RSZ_X_TREESTRUCTURETable get rows back without a cast.
			get
			{
				return (RSZ_X_TREESTRUCTURE)List[index];  
			}
			set
			{ 
				List[index] = value;
			}
		}

		/// <summary>
		/// The returned int is whatever List.Add gives back.
		/// </summary>
		public int Add(RSZ_X_TREESTRUCTURE value)
		{
			return List.Add(value);
		}

		public void Insert(int index, RSZ_X_TREESTRUCTURE value)
		{
			List.Insert(index, value);
		}

        public int IndexOf(RSZ_X_TREESTRUCTURE value)
		{
			return List.IndexOf(value);
		}

        public bool Contains(RSZ_X_TREESTRUCTURE value)
		{
			return List.Contains(value);
		}

		/// <summary>
		/// Removal matches by the equality List applies, because this class declares no Equals.
		/// </summary>
		public void Remove(RSZ_X_TREESTRUCTURE value)
        {
            List.Remove(value);
        }

        public void CopyTo(RSZ_X_TREESTRUCTURE[] array, int index)
        {
            List.CopyTo(array, index);
        }
    }
}
