/*
 * Holds one RSZX_IPAR_COMP_LIST_FIND record as three character fields that the RfcField attributes
 * place by name, type, offset and length. The getters and setters only store and return the
 * strings, so nothing here pads, trims or checks a value against its Length.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 /// <summary>
	 /// The fields sit end to end: 60 + 1 + 1 = 62 characters, the declared Length. Length2 and
	 /// each Offset2 are exactly twice their counterparts, so the total there is 124.
	 /// </summary>
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_COMP_LIST_FIND", Length=62, Length2=124)]
	 public  class RSZX_IPAR_COMP_LIST_FIND : SAPStructure {
	  
		  private string _SEARCH_STRING;
		  
		  private string _SEARCH_IN_TEXT;
		  
		  private string _SEARCH_IN_TECHNAME;
		  
		 
		  [XmlElement("SEARCH_--5fSTRING")]
		  [SAP.Connector.RfcField(AbapName="SEARCH_STRING", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=0, Offset2=0)]
			   public  string SEARCH_STRING {
			 get {
				 return _SEARCH_STRING;
			 }
			 set {
				 _SEARCH_STRING = value;
			}
		 }
		  
		 
		  [SAP.Connector.RfcField(AbapName="SEARCH_IN_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=60, Offset2=120)]
		  [XmlElement("SEARCH_--5fIN_--5fTEXT")]
			   public  string SEARCH_IN_TEXT {
			 get {
				 return _SEARCH_IN_TEXT;
			 }
			 set {
				 _SEARCH_IN_TEXT = value;
			}
		 }
		  
		 
		  [XmlElement("SEARCH_--5fIN_--5fTECHNAME")]
		  [SAP.Connector.RfcField(AbapName="SEARCH_IN_TECHNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=61, Offset2=122)]
			   public  string SEARCH_IN_TECHNAME {
			 get {
				 return _SEARCH_IN_TECHNAME;
			 }
			 set {
				 _SEARCH_IN_TECHNAME = value;
			}
		 }
		
	 }
}
