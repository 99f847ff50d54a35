using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSDT_X_BTMPHEAD.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSDT_X_BTMPHEAD", Length = 280, Length2 = 540)]
	[Serializable()]
	public class RSDT_X_BTMPHEAD : SAPStructure
	{
		/// <summary>
		/// Each field mirrors one slot of the fixed-width backend record; the Offset and Length in
		/// the field's attribute, not the order of these declarations, decide where its value sits.
		/// </summary>
		private string _OBJID;
		private string _OBJVERS;
		/// <summary>
		/// VERSION starts at offset 32 rather than 31: OBJID (0..29) plus OBJVERS (30) end at 31,
		/// so one pad byte aligns the 4-byte integer. In the wide layout the pad is 2 bytes (60 + 2
		/// = 62, then 64).
		/// </summary>
		private int _VERSION;
		private string _TYPE;
		private string _STATELESS;
		private string _VARIABLESCREEN;
		private string _ITEMLIB;
		private string _UPGRADE_DONE;
		private string _WORKBOOKID;
		private string _OLDTMPLID;
		private string _SKWF_LOIO;
		private string _SKWF_PHIO;
		private string _BCTCOMP;
		private string _TSTPNM;
		/// <summary>
		/// TIMESTMP and CONTTIMESTMP are packed decimals of 8 bytes in both layouts, so only the
		/// CHAR and NUM fields double their width in Length2.
		/// </summary>
		private decimal _TIMESTMP;
		private string _OBJSTAT;
		private string _CONTREL;
		private decimal _CONTTIMESTMP;
		private string _OWNER;
		private string _BWAPPL;
		/// <summary>
		/// TXTLG is the last field and closes the record exactly: 220 + 60 = 280 and 420 + 120 =
		/// 540, the two structure lengths. Any field added, resized or moved must keep these sums
		/// in step.
		/// </summary>
		private string _TXTLG;

		/// <summary>
		/// Gets or sets the OBJID field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OBJID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 30, Length2 = 60, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OBJID
		{
			// The accessors store whatever they are given. A string longer than its declared
			// Length, or a null, is passed on unchanged and left to the connector.
			get
			{
				return _OBJID;
			}
			set
			{
		        // No trimming or padding happens here, so values read back may carry the backend's
		        // fixed-width spacing.
		        _OBJID = value;	
			}
		}
		/// <summary>
		/// Gets or sets the OBJVERS field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OBJVERS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 30, Offset2 = 60)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OBJVERS
		{
			get
			{
				return _OBJVERS;
			}
			set
			{
		        _OBJVERS = value;	
			}
		}
		/// <summary>
		/// Gets or sets the VERSION field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "VERSION", RfcType = RFCTYPE.RFCTYPE_INT, Length = 4, Length2 = 4, Offset = 32, Offset2 = 64)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public int VERSION
		{
			// Offset 32 / 64 is the aligned slot described at the field declaration. Moving
			// VERSION means recomputing the padding of the fields after it.
			get
			{
				return _VERSION;
			}
			set
			{
		        _VERSION = value;	
			}
		}
		/// <summary>
		/// Gets or sets the TYPE field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "TYPE", RfcType = RFCTYPE.RFCTYPE_NUM, Length = 2, Length2 = 4, Offset = 36, Offset2 = 68)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string TYPE
		{
			// TYPE is a NUM field, digits held as text, 2 wide. It is a string, not a number, so
			// leading zeros survive a round trip.
			get
			{
				return _TYPE;
			}
			set
			{
		        _TYPE = value;	
			}
		}
		/// <summary>
		/// Gets or sets the STATELESS field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "STATELESS", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 38, Offset2 = 72)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string STATELESS
		{
			// From STATELESS on, the wide offsets drift from exactly double the narrow ones
			// because of the integer's padding. For example, 38 narrow is 72 wide, not 76.
			get
			{
				return _STATELESS;
			}
			set
			{
		        _STATELESS = value;	
			}
		}
		/// <summary>
		/// Gets or sets the VARIABLESCREEN field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "VARIABLESCREEN", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 39, Offset2 = 74)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string VARIABLESCREEN
		{
			get
			{
				return _VARIABLESCREEN;
			}
			set
			{
		        _VARIABLESCREEN = value;	
			}
		}
		/// <summary>
		/// Gets or sets the ITEMLIB field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "ITEMLIB", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 40, Offset2 = 76)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string ITEMLIB
		{
			get
			{
				return _ITEMLIB;
			}
			set
			{
		        _ITEMLIB = value;	
			}
		}
		/// <summary>
		/// Gets or sets the UPGRADE_DONE field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "UPGRADE_DONE", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 41, Offset2 = 78)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string UPGRADE_DONE
		{
			get
			{
				return _UPGRADE_DONE;
			}
			set
			{
		        _UPGRADE_DONE = value;	
			}
		}
		/// <summary>
		/// Gets or sets the WORKBOOKID field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "WORKBOOKID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 25, Length2 = 50, Offset = 42, Offset2 = 80)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string WORKBOOKID
		{
			// WORKBOOKID spans 42..66 narrow and 80..129 wide. OLDTMPLID follows at 67 / 130.
			get
			{
				return _WORKBOOKID;
			}
			set
			{
		        _WORKBOOKID = value;	
			}
		}
		/// <summary>
		/// Gets or sets the OLDTMPLID field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OLDTMPLID", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 20, Length2 = 40, Offset = 67, Offset2 = 130)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OLDTMPLID
		{
			get
			{
				return _OLDTMPLID;
			}
			set
			{
		        _OLDTMPLID = value;	
			}
		}
		/// <summary>
		/// Gets or sets the SKWF_LOIO field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "SKWF_LOIO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 32, Length2 = 64, Offset = 87, Offset2 = 170)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string SKWF_LOIO
		{
			get
			{
				return _SKWF_LOIO;
			}
			set
			{
		        _SKWF_LOIO = value;	
			}
		}
		/// <summary>
		/// Gets or sets the SKWF_PHIO field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "SKWF_PHIO", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 32, Length2 = 64, Offset = 119, Offset2 = 234)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string SKWF_PHIO
		{
			get
			{
				return _SKWF_PHIO;
			}
			set
			{
		        _SKWF_PHIO = value;	
			}
		}
		/// <summary>
		/// Gets or sets the BCTCOMP field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "BCTCOMP", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 151, Offset2 = 298)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string BCTCOMP
		{
			get
			{
				return _BCTCOMP;
			}
			set
			{
		        _BCTCOMP = value;	
			}
		}
		/// <summary>
		/// Gets or sets the TSTPNM field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "TSTPNM", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 161, Offset2 = 318)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string TSTPNM
		{
			get
			{
				return _TSTPNM;
			}
			set
			{
		        _TSTPNM = value;	
			}
		}
		/// <summary>
		/// Gets or sets the TIMESTMP field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "TIMESTMP", RfcType = RFCTYPE.RFCTYPE_BCD, Length = 8, Length2 = 8, Offset = 173, Offset2 = 342)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public decimal TIMESTMP
		{
			// Offset 173 / 342 follows TSTPNM: 161 + 12 = 173 and 318 + 24 = 342. No pad is
			// inserted before this packed field.
			get
			{
				return _TIMESTMP;
			}
			set
			{
		        _TIMESTMP = value;	
			}
		}
		/// <summary>
		/// Gets or sets the OBJSTAT field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OBJSTAT", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 3, Length2 = 6, Offset = 181, Offset2 = 350)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OBJSTAT
		{
			get
			{
				return _OBJSTAT;
			}
			set
			{
		        _OBJSTAT = value;	
			}
		}
		/// <summary>
		/// Gets or sets the CONTREL field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "CONTREL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 6, Length2 = 12, Offset = 184, Offset2 = 356)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string CONTREL
		{
			get
			{
				return _CONTREL;
			}
			set
			{
		        _CONTREL = value;	
			}
		}
		/// <summary>
		/// Gets or sets the CONTTIMESTMP field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "CONTTIMESTMP", RfcType = RFCTYPE.RFCTYPE_BCD, Length = 8, Length2 = 8, Offset = 190, Offset2 = 368)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public decimal CONTTIMESTMP
		{
			// CONTTIMESTMP sits at 190 narrow (184 + 6) but 368 wide (356 + 12). Both have no gap
			// before it.
			get
			{
				return _CONTTIMESTMP;
			}
			set
			{
		        _CONTTIMESTMP = value;	
			}
		}
		/// <summary>
		/// Gets or sets the OWNER field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "OWNER", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 12, Length2 = 24, Offset = 198, Offset2 = 376)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string OWNER
		{
			get
			{
				return _OWNER;
			}
			set
			{
		        _OWNER = value;	
			}
		}
		/// <summary>
		/// Gets or sets the BWAPPL field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "BWAPPL", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 10, Length2 = 20, Offset = 210, Offset2 = 400)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string BWAPPL
		{
			get
			{
				return _BWAPPL;
			}
			set
			{
		        _BWAPPL = value;	
			}
		}
		/// <summary>
		/// Gets or sets the TXTLG field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "TXTLG", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 60, Length2 = 120, Offset = 220, Offset2 = 420)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string TXTLG
		{
			get
			{
				return _TXTLG;
			}
			set
			{
		        _TXTLG = value;	
			}
		}
	}
}
