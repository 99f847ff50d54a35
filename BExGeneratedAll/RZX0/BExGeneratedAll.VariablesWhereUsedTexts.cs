using System;
using System.Web.Services;
using System.Xml.Serialization;
using SAP.Connector;
using System.Collections.Generic;


namespace dramevel.bi.et.Communication.RZX0
{
	#region RTABLE: RSZ_X_UID_SERVER
    /// <summary>
    ///Strongly typed Table RSZ_X_UID_SERVER
    /// </summary>
	[SerializableAttribute]
	public  class RSZ_X_UID_SERVERTable : SAPTable
	{
	    /// <summary>
	    /// Element type - RSZ_X_UID_SERVER
	    /// </summary>
        public override Type GetElementType()
        {
            // The connector uses this type to build and read rows, so it must match the type that
            // CreateNewRow returns and the type the indexer casts to.
            return typeof(RSZ_X_UID_SERVER);
        }
	
	  	/// <summary>
	    /// Create new row
	    /// </summary>
	    public override object CreateNewRow()
        {
              // Each call returns a fresh row with every field null. The row only gets values once
              // the caller or the connector fills it.
              return new RSZ_X_UID_SERVER();
        }
        
        
        /// <summary>
        /// Default accessor.
        ///</summary>
	    public RSZ_X_UID_SERVER this[int index]
	    {
		    // The cast assumes every stored row is of this type. A row of another type put into
		    // the list by some other route would make this getter throw InvalidCastException.
		    get { return (RSZ_X_UID_SERVER)List[index]; }
		    set { List[index] = value; }
	    }
	    
	    
        /// <summary>
        /// Add row to table
	    /// </summary>
	    public int Add(RSZ_X_UID_SERVER value)
	    {
		    // The returned value is the position of the new row, so with no removals in between,
		    // the first Add returns 0.
		    return List.Add(value);
	    }

        /// <summary>
        /// Insert row at specified position
	    /// </summary>
	    public void Insert(int index, RSZ_X_UID_SERVER value)
	    {
		    // Inserting shifts the rows at index and after it up by one, so indexes kept from
		    // earlier calls point one row off.
		    List.Insert(index, value);
	    }

	    /// <summary>
        /// Returns the index of a particular row
	    /// </summary>
	    public int IndexOf(RSZ_X_UID_SERVER value)
	    {
		    // Returns -1 when the row is absent. The lookup uses the row's Equals, and these row
		    // classes do not override it here.
		    return List.IndexOf(value);
	    }

	    /// <summary>
        /// Check if row present in table
	    /// </summary>
	    public bool Contains(RSZ_X_UID_SERVER value)
	    {
		    return List.Contains(value);
	    }

	    /// <summary>
        /// Delete specified row from table
	    /// </summary>
	    public void Remove(RSZ_X_UID_SERVER value)
	    {
		    // Removes only the first match, and does nothing when the row is absent.
		    List.Remove(value);
	    }
	    
	    /// <summary>
        /// Copy table to an array
	    /// </summary>
	    public void CopyTo(RSZ_X_UID_SERVER[] array, int index)
	    {
		    // The array must have room for every row from index onwards, or the copy throws.
		    List.CopyTo(array, index);
	    }            

        /// <summary>
        /// Constructor
        /// </summary>
        public RSZ_X_UID_SERVERTable() 
		{
		}

	}
	#endregion
	
	  
	#region RSTRUCT: RSZ_X_VAR
    /// <summary>
    /// 
	/// Strongly typed structure RSZ_X_VAR
	///
    /// </summary>
	[SerializableAttribute]
	
	[RfcStructureAttribute(AbapName = "RSZ_X_VAR", Length = 644, Length2 = 1288)]
	public  class RSZ_X_VAR : SAPStructure
	{

	    /// <summary>
	    /// Every field in this structure is held as a string, even the NUM ones. Callers must pad
	    /// or parse the digits themselves; nothing here converts them.
	    /// </summary>
	    private string _VARUNIID;

	    
		/// <summary>
		///
		/// RSR range GUID
		/// /
        /// </summary>
	    [RfcField(AbapName = "VARUNIID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
	    [XmlElement("VARUNIID")]
	    public string VARUNIID
	     { 
	        get 
	        { 
	            return this._VARUNIID ; 
	        }
  	        set 
  	        { 
  	            this._VARUNIID = value; 
  	        }
	     }
	    /// <summary>
	    /// This field starts where VARUNIID ends: 0 + 25 = 25. Each field's offset is the previous
	    /// offset plus the previous length, so resizing a field moves every field after it.
	    /// </summary>
	    private string _VNAM;

	    
		/// <summary>
		///
		/// RSR Name ("i" local), G number
		/// /
        /// </summary>
	    [RfcField(AbapName = "VNAM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 25, Offset2 = 50)]
	    [XmlElement("VNAM")]
	    public string VNAM
	     { 
	        get 
	        { 
	            return this._VNAM ; 
	        }
  	        set 
  	        { 
  	            this._VNAM = value; 
  	        }
	     }
	    private string _VARTYP;

	    
		/// <summary>
		///
		/// Variable Type
		/// /
        /// </summary>
	    [RfcField(AbapName = "VARTYP", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 55, Offset2 = 110)]
	    [XmlElement("VARTYP")]
	    public string VARTYP
	     { 
	        get 
	        { 
	            return this._VARTYP ; 
	        }
  	        set 
  	        { 
  	            this._VARTYP = value; 
  	        }
	     }
	    private string _VPROCTP;

	    
		/// <summary>
		///
		/// Variable processing type
		/// /
        /// </summary>
	    [RfcField(AbapName = "VPROCTP", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 56, Offset2 = 112)]
	    [XmlElement("VPROCTP")]
	    public string VPROCTP
	     { 
	        get 
	        { 
	            return this._VPROCTP ; 
	        }
  	        set 
  	        { 
  	            this._VPROCTP = value; 
  	        }
	     }
	    /// <summary>
	    /// IOBJNM starts at 57, right after VPROCTP at 56 with a length of 1. Its 30 characters end
	    /// at 87, which is where VPARSEL begins.
	    /// </summary>
	    private string _IOBJNM;

	    
		/// <summary>
		///
		/// characteristic
		/// /
        /// </summary>
	    [RfcField(AbapName = "IOBJNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 57, Offset2 = 114)]
	    [XmlElement("IOBJNM")]
	    public string IOBJNM
	     { 
	        get 
	        { 
	            return this._IOBJNM ; 
	        }
  	        set 
  	        { 
  	            this._IOBJNM = value; 
  	        }
	     }
	    private string _VPARSEL;

	    
		/// <summary>
		///
		/// Parameterization for selection pattern
		/// /
        /// </summary>
	    [RfcField(AbapName = "VPARSEL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 87, Offset2 = 174)]
	    [XmlElement("VPARSEL")]
	    public string VPARSEL
	     { 
	        get 
	        { 
	            return this._VPARSEL ; 
	        }
  	        set 
  	        { 
  	            this._VPARSEL = value; 
  	        }
	     }
	    private string _VARINPUT;

	    
		/// <summary>
		///
		/// Single Value with Multiple-Entry Button?
		/// /
        /// </summary>
	    [RfcField(AbapName = "VARINPUT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 88, Offset2 = 176)]
	    [XmlElement("VARINPUT")]
	    public string VARINPUT
	     { 
	        get 
	        { 
	            return this._VARINPUT ; 
	        }
  	        set 
  	        { 
  	            this._VARINPUT = value; 
  	        }
	     }
	    private string _ENTRYTP;

	    
		/// <summary>
		///
		/// How values are entered
		/// /
        /// </summary>
	    [RfcField(AbapName = "ENTRYTP", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 89, Offset2 = 178)]
	    [XmlElement("ENTRYTP")]
	    public string ENTRYTP
	     { 
	        get 
	        { 
	            return this._ENTRYTP ; 
	        }
  	        set 
  	        { 
  	            this._ENTRYTP = value; 
  	        }
	     }
	    private string _FLAGLH;

	    
		/// <summary>
		///
		/// Flag for whether variable is open in/outside
		/// /
        /// </summary>
	    [RfcField(AbapName = "FLAGLH", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 90, Offset2 = 180)]
	    [XmlElement("FLAGLH")]
	    public string FLAGLH
	     { 
	        get 
	        { 
	            return this._FLAGLH ; 
	        }
  	        set 
  	        { 
  	            this._FLAGLH = value; 
  	        }
	     }
	    private string _FLAGR;

	    
		/// <summary>
		///
		/// Flag for whether variable should be offset or scaled 
		/// /
        /// </summary>
	    [RfcField(AbapName = "FLAGR", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 1, Length2 = 2, Offset = 91, Offset2 = 182)]
	    [XmlElement("FLAGR")]
	    public string FLAGR
	     { 
	        get 
	        { 
	            return this._FLAGR ; 
	        }
  	        set 
  	        { 
  	            this._FLAGR = value; 
  	        }
	     }
	    /// <summary>
	    /// FOFFSET, FLENGTH and TLENGTH are four-digit NUM fields, so each holds values from 0000
	    /// to 9999 as text. A value longer than 4 characters does not fit its slot.
	    /// </summary>
	    private string _FOFFSET;

	    
		/// <summary>
		///
		/// Number of characters to be removed from beginning of selection value when internally processing variable
		/// /
        /// </summary>
	    [RfcField(AbapName = "FOFFSET", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 92, Offset2 = 184)]
	    [XmlElement("FOFFSET")]
	    public string FOFFSET
	     { 
	        get 
	        { 
	            return this._FOFFSET ; 
	        }
  	        set 
  	        { 
  	            this._FOFFSET = value; 
  	        }
	     }
	    private string _FLENGTH;

	    
		/// <summary>
		///
		/// Number of characters by which selection value should be lengthened or shortened if variable processing type is 4/scaling
		/// /
        /// </summary>
	    [RfcField(AbapName = "FLENGTH", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 96, Offset2 = 192)]
	    [XmlElement("FLENGTH")]
	    public string FLENGTH
	     { 
	        get 
	        { 
	            return this._FLENGTH ; 
	        }
  	        set 
  	        { 
  	            this._FLENGTH = value; 
  	        }
	     }
	    private string _TLENGTH;

	    
		/// <summary>
		///
		/// Length of characteristic data type
		/// /
        /// </summary>
	    [RfcField(AbapName = "TLENGTH", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 100, Offset2 = 200)]
	    [XmlElement("TLENGTH")]
	    public string TLENGTH
	     { 
	        get 
	        { 
	            return this._TLENGTH ; 
	        }
  	        set 
  	        { 
  	            this._TLENGTH = value; 
  	        }
	     }
	    /// <summary>
	    /// WHFAC and MEFAC each take ten NUM positions, at 104 to 113 and 114 to 123. MWKZ
	    /// therefore begins at 124.
	    /// </summary>
	    private string _WHFAC;

	    
		/// <summary>
		///
		/// Factor for Currency from RKEFPARAMS
		/// /
        /// </summary>
	    [RfcField(AbapName = "WHFAC", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 10, Length2 = 20, Offset = 104, Offset2 = 208)]
	    [XmlElement("WHFAC")]
	    public string WHFAC
	     { 
	        get 
	        { 
	            return this._WHFAC ; 
	        }
  	        set 
  	        { 
  	            this._WHFAC = value; 
  	        }
	     }
	    private string _MEFAC;

	    
		/// <summary>
		///
		/// Factor for Quantity from RKEFPARAMS
		/// /
        /// </summary>
	    [RfcField(AbapName = "MEFAC", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 10, Length2 = 20, Offset = 114, Offset2 = 228)]
	    [XmlElement("MEFAC")]
	    public string MEFAC
	     { 
	        get 
	        { 
	            return this._MEFAC ; 
	        }
  	        set 
  	        { 
  	            this._MEFAC = value; 
  	        }
	     }
	    private string _MWKZ;

	    
		/// <summary>
		///
		/// Tax Indicator
		/// /
        /// </summary>
	    [RfcField(AbapName = "MWKZ", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 124, Offset2 = 248)]
	    [XmlElement("MWKZ")]
	    public string MWKZ
	     { 
	        get 
	        { 
	            return this._MWKZ ; 
	        }
  	        set 
  	        { 
  	            this._MWKZ = value; 
  	        }
	     }
	    private string _WAERS;

	    
		/// <summary>
		///
		/// Currency from RKEFPARAMS
		/// /
        /// </summary>
	    [RfcField(AbapName = "WAERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 5, Length2 = 10, Offset = 125, Offset2 = 250)]
	    [XmlElement("WAERS")]
	    public string WAERS
	     { 
	        get 
	        { 
	            return this._WAERS ; 
	        }
  	        set 
  	        { 
  	            this._WAERS = value; 
  	        }
	     }
	    private string _MEEHT;

	    
		/// <summary>
		///
		/// Reference Unit of Measure
		/// /
        /// </summary>
	    [RfcField(AbapName = "MEEHT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 130, Offset2 = 260)]
	    [XmlElement("MEEHT")]
	    public string MEEHT
	     { 
	        get 
	        { 
	            return this._MEEHT ; 
	        }
  	        set 
  	        { 
  	            this._MEEHT = value; 
  	        }
	     }
	    private string _SIGN;

	    
		/// <summary>
		///
		/// ABAP: Sign for ranges
		/// /
        /// </summary>
	    [RfcField(AbapName = "SIGN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 133, Offset2 = 266)]
	    [XmlElement("SIGN")]
	    public string SIGN
	     { 
	        get 
	        { 
	            return this._SIGN ; 
	        }
  	        set 
  	        { 
  	            this._SIGN = value; 
  	        }
	     }
	    private string _OPT;

	    
		/// <summary>
		///
		/// ABAP: Selection operator (EQ BT CP...) for range tables
		/// /
        /// </summary>
	    [RfcField(AbapName = "OPT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 2, Length2 = 4, Offset = 134, Offset2 = 268)]
	    [XmlElement("OPT")]
	    public string OPT
	     { 
	        get 
	        { 
	            return this._OPT ; 
	        }
  	        set 
  	        { 
  	            this._OPT = value; 
  	        }
	     }
	    /// <summary>
	    /// LOW and HIGH are each 70 characters long. LOWTXTLG fills 206 to 265 between them, so
	    /// HIGH starts at 136 + 70 + 60 = 266.
	    /// </summary>
	    private string _LOW;

	    
		/// <summary>
		///
		/// ABAP: Range value
		/// /
        /// </summary>
	    [RfcField(AbapName = "LOW", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 70, Length2 = 140, Offset = 136, Offset2 = 272)]
	    [XmlElement("LOW")]
	    public string LOW
	     { 
	        get 
	        { 
	            return this._LOW ; 
	        }
  	        set 
  	        { 
  	            this._LOW = value; 
  	        }
	     }
	    private string _LOWTXTLG;

	    
		/// <summary>
		///
		/// char 60:  low entry, e.g. exit for hierarchy var
		/// /
        /// </summary>
	    [RfcField(AbapName = "LOWTXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 206, Offset2 = 412)]
	    [XmlElement("LOWTXTLG")]
	    public string LOWTXTLG
	     { 
	        get 
	        { 
	            return this._LOWTXTLG ; 
	        }
  	        set 
  	        { 
  	            this._LOWTXTLG = value; 
  	        }
	     }
	    private string _HIGH;

	    
		/// <summary>
		///
		/// ABAP: Range value
		/// /
        /// </summary>
	    [RfcField(AbapName = "HIGH", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 70, Length2 = 140, Offset = 266, Offset2 = 532)]
	    [XmlElement("HIGH")]
	    public string HIGH
	     { 
	        get 
	        { 
	            return this._HIGH ; 
	        }
  	        set 
  	        { 
  	            this._HIGH = value; 
  	        }
	     }
	    private string _HIGHTXTLG;

	    
		/// <summary>
		///
		/// char 60: long text description of high value eg of exit for hierarchy var
		/// /
        /// </summary>
	    [RfcField(AbapName = "HIGHTXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 336, Offset2 = 672)]
	    [XmlElement("HIGHTXTLG")]
	    public string HIGHTXTLG
	     { 
	        get 
	        { 
	            return this._HIGHTXTLG ; 
	        }
  	        set 
  	        { 
  	            this._HIGHTXTLG = value; 
  	        }
	     }
	    private string _HIENM;

	    
		/// <summary>
		///
		/// char 30: optional domain name for hierarchy var
		/// /
        /// </summary>
	    [RfcField(AbapName = "HIENM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 396, Offset2 = 792)]
	    [XmlElement("HIENM")]
	    public string HIENM
	     { 
	        get 
	        { 
	            return this._HIENM ; 
	        }
  	        set 
  	        { 
  	            this._HIENM = value; 
  	        }
	     }
	    private string _VERSION;

	    
		/// <summary>
		///
		/// char 3: version id
		/// /
        /// </summary>
	    [RfcField(AbapName = "VERSION", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 426, Offset2 = 852)]
	    [XmlElement("VERSION")]
	    public string VERSION
	     { 
	        get 
	        { 
	            return this._VERSION ; 
	        }
  	        set 
  	        { 
  	            this._VERSION = value; 
  	        }
	     }
	    private string _DATETO;

	    
		/// <summary>
		///
		/// char 8: date to
		/// /
        /// </summary>
	    [RfcField(AbapName = "DATETO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 8, Length2 = 16, Offset = 429, Offset2 = 858)]
	    [XmlElement("DATETO")]
	    public string DATETO
	     { 
	        get 
	        { 
	            return this._DATETO ; 
	        }
  	        set 
  	        { 
  	            this._DATETO = value; 
  	        }
	     }
	    private string _ATTRINM;

	    
		/// <summary>
		///
		/// char 30: attribute name
		/// /
        /// </summary>
	    [RfcField(AbapName = "ATTRINM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 437, Offset2 = 874)]
	    [XmlElement("ATTRINM")]
	    public string ATTRINM
	     { 
	        get 
	        { 
	            return this._ATTRINM ; 
	        }
  	        set 
  	        { 
  	            this._ATTRINM = value; 
  	        }
	     }
	    private string _COMPID;

	    
		/// <summary>
		///
		/// char 30: component id (kyf name)
		/// /
        /// </summary>
	    [RfcField(AbapName = "COMPID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 467, Offset2 = 934)]
	    [XmlElement("COMPID")]
	    public string COMPID
	     { 
	        get 
	        { 
	            return this._COMPID ; 
	        }
  	        set 
  	        { 
  	            this._COMPID = value; 
  	        }
	     }
	    private string _INFOCUBE;

	    
		/// <summary>
		///
		/// char 30: info cube name
		/// /
        /// </summary>
	    [RfcField(AbapName = "INFOCUBE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 497, Offset2 = 994)]
	    [XmlElement("INFOCUBE")]
	    public string INFOCUBE
	     { 
	        get 
	        { 
	            return this._INFOCUBE ; 
	        }
  	        set 
  	        { 
  	            this._INFOCUBE = value; 
  	        }
	     }
	    private string _QUERYNM;

	    
		/// <summary>
		///
		/// char 25:  Internal technical Name of a Query (QUERY ID)  --&gt; RSDRI-ID='QID'
		/// /
        /// </summary>
	    [RfcField(AbapName = "QUERYNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 527, Offset2 = 1054)]
	    [XmlElement("QUERYNM")]
	    public string QUERYNM
	     { 
	        get 
	        { 
	            return this._QUERYNM ; 
	        }
  	        set 
  	        { 
  	            this._QUERYNM = value; 
  	        }
	     }
	    private string _DYNCHANGE;

	    
		/// <summary>
		///
		/// char 1: flag changed dynamically or changed by xxx
		/// /
        /// </summary>
	    [RfcField(AbapName = "DYNCHANGE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 552, Offset2 = 1104)]
	    [XmlElement("DYNCHANGE")]
	    public string DYNCHANGE
	     { 
	        get 
	        { 
	            return this._DYNCHANGE ; 
	        }
  	        set 
  	        { 
  	            this._DYNCHANGE = value; 
  	        }
	     }
	    private string _TIMESTMP;

	    
		/// <summary>
		///
		/// char 19: timestamp
		/// /
        /// </summary>
	    [RfcField(AbapName = "TIMESTMP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 19, Length2 = 38, Offset = 553, Offset2 = 1106)]
	    [XmlElement("TIMESTMP")]
	    public string TIMESTMP
	     { 
	        get 
	        { 
	            return this._TIMESTMP ; 
	        }
  	        set 
  	        { 
  	            this._TIMESTMP = value; 
  	        }
	     }
	    private string _TSTPNM;

	    
		/// <summary>
		///
		/// char 12: timestamp creation owner
		/// /
        /// </summary>
	    [RfcField(AbapName = "TSTPNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 572, Offset2 = 1144)]
	    [XmlElement("TSTPNM")]
	    public string TSTPNM
	     { 
	        get 
	        { 
	            return this._TSTPNM ; 
	        }
  	        set 
  	        { 
  	            this._TSTPNM = value; 
  	        }
	     }
	    private string _PERSON;

	    
		/// <summary>
		///
		/// char 30: Person name (with Error Handling)
		/// /
        /// </summary>
	    [RfcField(AbapName = "PERSON", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 584, Offset2 = 1168)]
	    [XmlElement("PERSON")]
	    public string PERSON
	     { 
	        get 
	        { 
	            return this._PERSON ; 
	        }
  	        set 
  	        { 
  	            this._PERSON = value; 
  	        }
	     }
	    /// <summary>
	    /// The XML element name spells the underscore as "--5f" instead of "_". The XML written for
	    /// this field uses that encoded name, so the attribute must stay as it is for earlier
	    /// output to keep reading back.
	    /// </summary>
	    private string _AS_BOOLEAN;

	    
		/// <summary>
		///
		/// char 1: default should be boolean
		/// /
        /// </summary>
	    [RfcField(AbapName = "AS_BOOLEAN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 614, Offset2 = 1228)]
	    [XmlElement("AS_--5fBOOLEAN")]
	    public string AS_BOOLEAN
	     { 
	        get 
	        { 
	            return this._AS_BOOLEAN ; 
	        }
  	        set 
  	        { 
  	            this._AS_BOOLEAN = value; 
  	        }
	     }
	    /// <summary>
	    /// This field also uses the "--5f" encoding for its underscore in XML. The flag values
	    /// named in the summary are single characters, matching the length of 1.
	    /// </summary>
	    private string _CONTEXT_FREE;

	    
		/// <summary>
		///
		/// Flag: context free (&apos;X&apos;), relative to navigation status (&apos;Y&apos;), default(&apos;&apos;)
		/// /
        /// </summary>
	    [RfcField(AbapName = "CONTEXT_FREE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 615, Offset2 = 1230)]
	    [XmlElement("CONTEXT_--5fFREE")]
	    public string CONTEXT_FREE
	     { 
	        get 
	        { 
	            return this._CONTEXT_FREE ; 
	        }
  	        set 
  	        { 
  	            this._CONTEXT_FREE = value; 
  	        }
	     }
	    private string _REFERENCE_UID;

	    
		/// <summary>
		///
		/// char 25: unique identifier of reference variable or formula created with ref var.
		/// /
        /// </summary>
	    [RfcField(AbapName = "REFERENCE_UID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 616, Offset2 = 1232)]
	    [XmlElement("REFERENCE_--5fUID")]
	    public string REFERENCE_UID
	     { 
	        get 
	        { 
	            return this._REFERENCE_UID ; 
	        }
  	        set 
  	        { 
  	            this._REFERENCE_UID = value; 
  	        }
	     }
	    /// <summary>
	    /// REFERENCE_ACTION is a two-digit NUM field at 641, so it takes positions 641 and 642.
	    /// </summary>
	    private string _REFERENCE_ACTION;

	    
		/// <summary>
		///
		/// How reference variable is to be processed (='SV') in reporting (processing type: standard variable)
		/// /
        /// </summary>
	    [RfcField(AbapName = "REFERENCE_ACTION", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 641, Offset2 = 1282)]
	    [XmlElement("REFERENCE_--5fACTION")]
	    public string REFERENCE_ACTION
	     { 
	        get 
	        { 
	            return this._REFERENCE_ACTION ; 
	        }
  	        set 
  	        { 
  	            this._REFERENCE_ACTION = value; 
  	        }
	     }
	    /// <summary>
	    /// This is the last field. It ends at 643 + 1 = 644, which equals the structure Length of
	    /// 644, and its doubled offset 1286 + 2 = 1288 equals Length2. Adding a field means raising
	    /// both structure lengths.
	    /// </summary>
	    private string _USE_STARTVIEW;

	    
		/// <summary>
		///
		/// use start view (for variable with replacement path)
		/// /
        /// </summary>
	    [RfcField(AbapName = "USE_STARTVIEW", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 643, Offset2 = 1286)]
	    [XmlElement("USE_--5fSTARTVIEW")]
	    public string USE_STARTVIEW
	     { 
	        get 
	        { 
	            return this._USE_STARTVIEW ; 
	        }
  	        set 
  	        { 
  	            this._USE_STARTVIEW = value; 
  	        }
	     }
	}
	#endregion
	
	
	#region RTABLE: RSZ_X_VAR
    /// <summary>
    ///Strongly typed Table RSZ_X_VAR
    /// </summary>
	[SerializableAttribute]
	public  class RSZ_X_VARTable : SAPTable
	{
	    /// <summary>
	    /// Element type - RSZ_X_VAR
	    /// </summary>
        public override Type GetElementType()
        {
            // Must match the row type that the indexer casts to and that CreateNewRow builds.
            return typeof(RSZ_X_VAR);
        }
	
	  	/// <summary>
	    /// Create new row
	    /// </summary>
	    public override object CreateNewRow()
        {
              return new RSZ_X_VAR();
        }
        
        
        /// <summary>
        /// Default accessor.
        ///</summary>
	    public RSZ_X_VAR this[int index]
	    {
		    // The cast throws if a row of another type has entered the list.
		    get { return (RSZ_X_VAR)List[index]; }
		    set { List[index] = value; }
	    }
	    
	    
        /// <summary>
        /// Add row to table
	    /// </summary>
	    public int Add(RSZ_X_VAR value)
	    {
		    // The returned position is counted from 0.
		    return List.Add(value);
	    }

        /// <summary>
        /// Insert row at specified position
	    /// </summary>
	    public void Insert(int index, RSZ_X_VAR value)
	    {
		    List.Insert(index, value);
	    }

	    /// <summary>
        /// Returns the index of a particular row
	    /// </summary>
	    public int IndexOf(RSZ_X_VAR value)
	    {
		    // Returns -1 when the row is absent.
		    return List.IndexOf(value);
	    }

	    /// <summary>
        /// Check if row present in table
	    /// </summary>
	    public bool Contains(RSZ_X_VAR value)
	    {
		    return List.Contains(value);
	    }

	    /// <summary>
        /// Delete specified row from table
	    /// </summary>
	    public void Remove(RSZ_X_VAR value)
	    {
		    // Only the first matching row is removed. A row that is absent is ignored.
		    List.Remove(value);
	    }
	    
	    /// <summary>
        /// Copy table to an array
	    /// </summary>
	    public void CopyTo(RSZ_X_VAR[] array, int index)
	    {
		    // The target array needs room from index onwards for every row.
		    List.CopyTo(array, index);
	    }            

        /// <summary>
        /// Constructor
        /// </summary>
        public RSZ_X_VARTable() 
		{
		}

	}
	#endregion
	
	  
	#region RSTRUCT: RSZ_X_WHERE_USED_INFO
    /// <summary>
    /// 
	/// Strongly typed structure RSZ_X_WHERE_USED_INFO
	///
    /// </summary>
	[SerializableAttribute]
	
	[RfcStructureAttribute(AbapName = "RSZ_X_WHERE_USED_INFO", Length = 180, Length2 = 360)]
	public  class RSZ_X_WHERE_USED_INFO : SAPStructure
	{

	    /// <summary>
	    /// The fields follow one another with no gaps: GUID 0 to 24, TECHNAME 25 to 56, TEXT 57 to
	    /// 115, TYPE 116 to 119 and TYPE_TEXT 120 to 179. That adds up to the structure Length of
	    /// 180, and doubled it gives the Length2 of 360.
	    /// </summary>
	    private string _GUID;

	    
		/// <summary>
		///
		/// char 25: RSR range GUID
		/// /
        /// </summary>
	    [RfcField(AbapName = "GUID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
	    [XmlElement("GUID")]
	    public string GUID
	     { 
	        get 
	        { 
	            return this._GUID ; 
	        }
  	        set 
  	        { 
  	            this._GUID = value; 
  	        }
	     }
	    private string _TECHNAME;

	    
		/// <summary>
		///
		/// char 32: technical name of the where used info object
		/// /
        /// </summary>
	    [RfcField(AbapName = "TECHNAME", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 32, Length2 = 64, Offset = 25, Offset2 = 50)]
	    [XmlElement("TECHNAME")]
	    public string TECHNAME
	     { 
	        get 
	        { 
	            return this._TECHNAME ; 
	        }
  	        set 
  	        { 
  	            this._TECHNAME = value; 
  	        }
	     }
	    /// <summary>
	    /// TEXT is 59 characters rather than 60. Its offset and length together must still end at
	    /// 116, where TYPE begins.
	    /// </summary>
	    private string _TEXT;

	    
		/// <summary>
		///
		/// char 59: description of the where used info object
		/// /
        /// </summary>
	    [RfcField(AbapName = "TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 59, Length2 = 118, Offset = 57, Offset2 = 114)]
	    [XmlElement("TEXT")]
	    public string TEXT
	     { 
	        get 
	        { 
	            return this._TEXT ; 
	        }
  	        set 
  	        { 
  	            this._TEXT = value; 
  	        }
	     }
	    private string _TYPE;

	    
		/// <summary>
		///
		/// char 4: type of the where used info object
		/// /
        /// </summary>
	    [RfcField(AbapName = "TYPE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 4, Length2 = 8, Offset = 116, Offset2 = 232)]
	    [XmlElement("TYPE")]
	    public string TYPE
	     { 
	        get 
	        { 
	            return this._TYPE ; 
	        }
  	        set 
  	        { 
  	            this._TYPE = value; 
  	        }
	     }
	    /// <summary>
	    /// The XML name encodes the underscore as "--5f". The field fills the last 60 characters,
	    /// from 120 to 179.
	    /// </summary>
	    private string _TYPE_TEXT;

	    
		/// <summary>
		///
		/// char 60: text of the type of the where used info object
		/// /
        /// </summary>
	    [RfcField(AbapName = "TYPE_TEXT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 120, Offset2 = 240)]
	    [XmlElement("TYPE_--5fTEXT")]
	    public string TYPE_TEXT
	     { 
	        get 
	        { 
	            return this._TYPE_TEXT ; 
	        }
  	        set 
  	        { 
  	            this._TYPE_TEXT = value; 
  	        }
	     }
	}
	#endregion
	
	
	#region RTABLE: RSZ_X_WHERE_USED_INFO
    /// <summary>
    ///Strongly typed Table RSZ_X_WHERE_USED_INFO
    /// </summary>
	[SerializableAttribute]
	public  class RSZ_X_WHERE_USED_INFOTable : SAPTable
	{
	    /// <summary>
	    /// Element type - RSZ_X_WHERE_USED_INFO
	    /// </summary>
        public override Type GetElementType()
        {
            // Must match the row type cast in the indexer and built by CreateNewRow.
            return typeof(RSZ_X_WHERE_USED_INFO);
        }
	
	  	/// <summary>
	    /// Create new row
	    /// </summary>
	    public override object CreateNewRow()
        {
              return new RSZ_X_WHERE_USED_INFO();
        }
        
        
        /// <summary>
        /// Default accessor.
        ///</summary>
	    public RSZ_X_WHERE_USED_INFO this[int index]
	    {
		    // Throws InvalidCastException if a row of another type is stored at index.
		    get { return (RSZ_X_WHERE_USED_INFO)List[index]; }
		    set { List[index] = value; }
	    }
	    
	    
        /// <summary>
        /// Add row to table
	    /// </summary>
	    public int Add(RSZ_X_WHERE_USED_INFO value)
	    {
		    // Returns the new row's position, counted from 0.
		    return List.Add(value);
	    }

        /// <summary>
        /// Insert row at specified position
	    /// </summary>
	    public void Insert(int index, RSZ_X_WHERE_USED_INFO value)
	    {
		    List.Insert(index, value);
	    }

	    /// <summary>
        /// Returns the index of a particular row
	    /// </summary>
	    public int IndexOf(RSZ_X_WHERE_USED_INFO value)
	    {
		    // Returns -1 when the row is absent.
		    return List.IndexOf(value);
	    }

	    /// <summary>
        /// Check if row present in table
	    /// </summary>
	    public bool Contains(RSZ_X_WHERE_USED_INFO value)
	    {
		    return List.Contains(value);
	    }

	    /// <summary>
        /// Delete specified row from table
	    /// </summary>
	    public void Remove(RSZ_X_WHERE_USED_INFO value)
	    {
		    // Removes the first match only. An absent row is ignored.
		    List.Remove(value);
	    }
	    
	    /// <summary>
        /// Copy table to an array
	    /// </summary>
	    public void CopyTo(RSZ_X_WHERE_USED_INFO[] array, int index)
	    {
		    // The array needs enough room from index onwards for all rows.
		    List.CopyTo(array, index);
	    }            

        /// <summary>
        /// Constructor
        /// </summary>
        public RSZ_X_WHERE_USED_INFOTable() 
		{
		}

	}
	#endregion
	
	  
	#region RSTRUCT: RSZELTTXT
    /// <summary>
    /// 
	/// Strongly typed structure RSZELTTXT
	///
    /// </summary>
	[SerializableAttribute]
	
	[RfcStructureAttribute(AbapName = "RSZELTTXT", Length = 111, Length2 = 222)]
	public  class RSZELTTXT : SAPStructure
	{

	    /// <summary>
	    /// The layout runs ELTUID 0 to 24, OBJVERS 25, LANGU 26, LINE_COUNT 27 to 30, TXTSH 31 to
	    /// 50 and TXTLG 51 to 110. That totals the structure Length of 111, or 222 in the
	    /// double-byte layout.
	    /// </summary>
	    private string _ELTUID;

	    
		/// <summary>
		///
		/// Element Guid
		/// /
        /// </summary>
	    [RfcField(AbapName = "ELTUID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 0, Offset2 = 0)]
	    [XmlElement("ELTUID")]
	    public string ELTUID
	     { 
	        get 
	        { 
	            return this._ELTUID ; 
	        }
  	        set 
  	        { 
  	            this._ELTUID = value; 
  	        }
	     }
	    private string _OBJVERS;

	    
		/// <summary>
		///
		/// Status of the object referenced; Data element RSZOBJVERS
		/// /
        /// </summary>
	    [RfcField(AbapName = "OBJVERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 25, Offset2 = 50)]
	    [XmlElement("OBJVERS")]
	    public string OBJVERS
	     { 
	        get 
	        { 
	            return this._OBJVERS ; 
	        }
  	        set 
  	        { 
  	            this._OBJVERS = value; 
  	        }
	     }
	    /// <summary>
	    /// LANGU holds one character, so a longer language code cannot be placed in this slot.
	    /// </summary>
	    private string _LANGU;

	    
		/// <summary>
		///
		/// 1 char language code
		/// /
        /// </summary>
	    [RfcField(AbapName = "LANGU", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 26, Offset2 = 52)]
	    [XmlElement("LANGU")]
	    public string LANGU
	     { 
	        get 
	        { 
	            return this._LANGU ; 
	        }
  	        set 
  	        { 
  	            this._LANGU = value; 
  	        }
	     }
	    /// <summary>
	    /// LINE_COUNT is a four-digit NUM field stored as a string, which allows 0000 to 9999. The
	    /// XML name encodes its underscore as "--5f".
	    /// </summary>
	    private string _LINE_COUNT;

	    
		/// <summary>
		///
		/// number of rows containing text
		/// /
        /// </summary>
	    [RfcField(AbapName = "LINE_COUNT", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 4, Length2 = 8, Offset = 27, Offset2 = 54)]
	    [XmlElement("LINE_--5fCOUNT")]
	    public string LINE_COUNT
	     { 
	        get 
	        { 
	            return this._LINE_COUNT ; 
	        }
  	        set 
  	        { 
  	            this._LINE_COUNT = value; 
  	        }
	     }
	    /// <summary>
	    /// TXTSH starts right after LINE_COUNT: 27 + 4 = 31.
	    /// </summary>
	    private string _TXTSH;

	    
		/// <summary>
		///
		/// 20 char short description
		/// /
        /// </summary>
	    [RfcField(AbapName = "TXTSH", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 20, Length2 = 40, Offset = 31, Offset2 = 62)]
	    [XmlElement("TXTSH")]
	    public string TXTSH
	     { 
	        get 
	        { 
	            return this._TXTSH ; 
	        }
  	        set 
  	        { 
  	            this._TXTSH = value; 
  	        }
	     }
	    /// <summary>
	    /// TXTLG ends at 51 + 60 = 111, which is the full structure length.
	    /// </summary>
	    private string _TXTLG;

	    
		/// <summary>
		///
		/// 60 char long description
		/// /
        /// </summary>
	    [RfcField(AbapName = "TXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 51, Offset2 = 102)]
	    [XmlElement("TXTLG")]
	    public string TXTLG
	     { 
	        get 
	        { 
	            return this._TXTLG ; 
	        }
  	        set 
  	        { 
  	            this._TXTLG = value; 
  	        }
	     }
	}
	#endregion
	
	
	#region RTABLE: RSZELTTXT
    /// <summary>
    ///Strongly typed Table RSZELTTXT
    /// </summary>
	[SerializableAttribute]
	public  class RSZELTTXTTable : SAPTable
	{
	    /// <summary>
	    /// Element type - RSZELTTXT
	    /// </summary>
        public override Type GetElementType()
        {
            // Must match the row type used by the indexer and by CreateNewRow.
            return typeof(RSZELTTXT);
        }
	
	  	/// <summary>
	    /// Create new row
	    /// </summary>
	    public override object CreateNewRow()
        {
              return new RSZELTTXT();
        }
        
        
        /// <summary>
        /// Default accessor.
        ///</summary>
	    public RSZELTTXT this[int index]
	    {
		    // Throws InvalidCastException if the stored row is of another type.
		    get { return (RSZELTTXT)List[index]; }
		    set { List[index] = value; }
	    }
	    
	    
        /// <summary>
        /// Add row to table
	    /// </summary>
	    public int Add(RSZELTTXT value)
	    {
		    // Returns the new row's position, counted from 0.
		    return List.Add(value);
	    }

        /// <summary>
        /// Insert row at specified position
	    /// </summary>
	    public void Insert(int index, RSZELTTXT value)
	    {
		    List.Insert(index, value);
	    }

	    /// <summary>
        /// Returns the index of a particular row
	    /// </summary>
	    public int IndexOf(RSZELTTXT value)
	    {
		    // Returns -1 when the row is absent.
		    return List.IndexOf(value);
	    }

	    /// <summary>
        /// Check if row present in table
	    /// </summary>
	    public bool Contains(RSZELTTXT value)
	    {
		    return List.Contains(value);
	    }

	    /// <summary>
        /// Delete specified row from table
	    /// </summary>
	    public void Remove(RSZELTTXT value)
	    {
		    // Removes only the first match. An absent row is ignored.
		    List.Remove(value);
	    }
	    
	    /// <summary>
        /// Copy table to an array
	    /// </summary>
	    public void CopyTo(RSZELTTXT[] array, int index)
	    {
		    // The array needs room from index onwards for every row.
		    List.CopyTo(array, index);
	    }            

        /// <summary>
        /// Constructor
        /// </summary>
        public RSZELTTXTTable() 
		{
		}

	}
	#endregion
	
}
