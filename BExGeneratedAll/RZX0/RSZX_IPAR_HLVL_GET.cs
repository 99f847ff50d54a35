/*
 * Holds one RSZX_IPAR_HLVL_GET record, the widest here, with sixteen fields in 209 characters that
 * mix character, date and numeric-text RFC types. Every property stores and returns a plain string
 * whatever its RfcType, so any conversion that the type implies is not done in this class. Nothing
 * checks that a string fits its Length or matches its type. HIENM and VERSION have the same
 * offsets and sizes as in RSZX_IPAR_HIER_PROP_GET, while later fields do not line up with any
 * other record.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 /// <summary>
	 /// Fields are packed without gaps: 30+30+3+8+1+12+4+2+30+60+1+1+10+1+8+8 = 209. Length2 is
	 /// 418, twice that, and every Offset2 is twice its Offset; STRUCT_DATE, for example, starts at
	 /// 201 and at 402.
	 /// </summary>
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_HLVL_GET", Length=209, Length2=418)]
	 public  class RSZX_IPAR_HLVL_GET : SAPStructure {
	  
		  private string _CHANM;
		  
		  private string _HIENM;
		  
		  private string _VERSION;
		  
		  private string _DATE;
		  
		  private string _WITH_REST;
		  
		  private string _NODEKEY;
		  
		  private string _HANDLE;
		  
		  private string _CONTEXT;
		  
		  private string _INFOCUBE;
		  
		  private string _SEARCH_STRING;
		  
		  private string _SEARCH_IN_TEXT;
		  
		  private string _SEARCH_IN_KEY;
		  
		  private string _HIERKEY;
		  
		  private string _BACK;
		  
		  private string _TEXT_DATE;
		  
		  private string _STRUCT_DATE;
		  
		 
		  [XmlElement("CHANM")]
		  [SAP.Connector.RfcField(AbapName="CHANM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
			   public  string CHANM {
			 get {
				 return _CHANM;
			 }
			 set {
				 _CHANM = value;
			}
		 }
		  
		 
		  [XmlElement("HIENM")]
		  [SAP.Connector.RfcField(AbapName="HIENM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
			   public  string HIENM {
			 get {
				 return _HIENM;
			 }
			 set {
				 _HIENM = value;
			}
		 }
		  
		 
		  [XmlElement("VERSION")]
		  [SAP.Connector.RfcField(AbapName="VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=60, Offset2=120)]
			   public  string VERSION {
			 get {
				 return _VERSION;
			 }
			 set {
				 _VERSION = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// DATE, TEXT_DATE and STRUCT_DATE are RFCTYPE_DATE with Length 8 but are held as
		  /// strings. A caller therefore passes the eight characters itself, not a DateTime.
		  /// </summary>
		  [XmlElement("DATE")]
		  [SAP.Connector.RfcField(AbapName="DATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_DATE, Length=8, Length2=16, Offset=63, Offset2=126)]
			   public  string DATE {
			 get {
				 return _DATE;
			 }
			 set {
				 _DATE = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// WITH_REST is one of four single-character fields in this record, with SEARCH_IN_TEXT,
		  /// SEARCH_IN_KEY and BACK. Each holds exactly one character at its offset.
		  /// </summary>
		  [SAP.Connector.RfcField(AbapName="WITH_REST", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=71, Offset2=142)]
		  [XmlElement("WITH_--5fREST")]
			   public  string WITH_REST {
			 get {
				 return _WITH_REST;
			 }
			 set {
				 _WITH_REST = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// NODEKEY is 12 characters at offset 72 and ends where HANDLE begins, at 84.
		  /// </summary>
		  [XmlElement("NODEKEY")]
		  [SAP.Connector.RfcField(AbapName="NODEKEY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=12, Length2=24, Offset=72, Offset2=144)]
			   public  string NODEKEY {
			 get {
				 return _NODEKEY;
			 }
			 set {
				 _NODEKEY = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// HANDLE (4), CONTEXT (2) and HIERKEY (10) are RFCTYPE_NUM, meaning fixed-width digit
		  /// text, yet they are kept as strings. Their Length caps the number of digits; CONTEXT,
		  /// for example, holds at most two.
		  /// </summary>
		  [XmlElement("HANDLE")]
		  [SAP.Connector.RfcField(AbapName="HANDLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=84, Offset2=168)]
			   public  string HANDLE {
			 get {
				 return _HANDLE;
			 }
			 set {
				 _HANDLE = value;
			}
		 }
		  
		 
		  [XmlElement("CONTEXT")]
		  [SAP.Connector.RfcField(AbapName="CONTEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=88, Offset2=176)]
			   public  string CONTEXT {
			 get {
				 return _CONTEXT;
			 }
			 set {
				 _CONTEXT = value;
			}
		 }
		  
		 
		  [XmlElement("INFOCUBE")]
		  [SAP.Connector.RfcField(AbapName="INFOCUBE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=90, Offset2=180)]
			   public  string INFOCUBE {
			 get {
				 return _INFOCUBE;
			 }
			 set {
				 _INFOCUBE = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// SEARCH_STRING has the same 60-character size as in RSZX_IPAR_COMP_LIST_FIND, but here
		  /// it starts at offset 120, right after INFOCUBE ends at 90 + 30.
		  /// </summary>
		  [SAP.Connector.RfcField(AbapName="SEARCH_STRING", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=120, Offset2=240)]
		  [XmlElement("SEARCH_--5fSTRING")]
			   public  string SEARCH_STRING {
			 get {
				 return _SEARCH_STRING;
			 }
			 set {
				 _SEARCH_STRING = value;
			}
		 }
		  
		 
		  [SAP.Connector.RfcField(AbapName="SEARCH_IN_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=180, Offset2=360)]
		  [XmlElement("SEARCH_--5fIN_--5fTEXT")]
			   public  string SEARCH_IN_TEXT {
			 get {
				 return _SEARCH_IN_TEXT;
			 }
			 set {
				 _SEARCH_IN_TEXT = value;
			}
		 }
		  
		 
		  [XmlElement("SEARCH_--5fIN_--5fKEY")]
		  [SAP.Connector.RfcField(AbapName="SEARCH_IN_KEY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=181, Offset2=362)]
			   public  string SEARCH_IN_KEY {
			 get {
				 return _SEARCH_IN_KEY;
			 }
			 set {
				 _SEARCH_IN_KEY = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// HIERKEY begins at 182, straight after the two one-character search fields at 180 and
		  /// 181.
		  /// </summary>
		  [XmlElement("HIERKEY")]
		  [SAP.Connector.RfcField(AbapName="HIERKEY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=10, Length2=20, Offset=182, Offset2=364)]
			   public  string HIERKEY {
			 get {
				 return _HIERKEY;
			 }
			 set {
				 _HIERKEY = value;
			}
		 }
		  
		 
		  [XmlElement("BACK")]
		  [SAP.Connector.RfcField(AbapName="BACK", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=192, Offset2=384)]
			   public  string BACK {
			 get {
				 return _BACK;
			 }
			 set {
				 _BACK = value;
			}
		 }
		  
		 
		  [XmlElement("TEXT_--5fDATE")]
		  [SAP.Connector.RfcField(AbapName="TEXT_DATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_DATE, Length=8, Length2=16, Offset=193, Offset2=386)]
			   public  string TEXT_DATE {
			 get {
				 return _TEXT_DATE;
			 }
			 set {
				 _TEXT_DATE = value;
			}
		 }
		  
		 
		  [XmlElement("STRUCT_--5fDATE")]
		  [SAP.Connector.RfcField(AbapName="STRUCT_DATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_DATE, Length=8, Length2=16, Offset=201, Offset2=402)]
			   public  string STRUCT_DATE {
			 get {
				 return _STRUCT_DATE;
			 }
			 set {
				 _STRUCT_DATE = value;
			}
		 }
		
	 }
}
