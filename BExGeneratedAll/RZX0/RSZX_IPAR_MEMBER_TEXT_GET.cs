/*
 * Holds the RSZX_IPAR_MEMBER_TEXT_GET record's single SELTP field, a one-digit RFCTYPE_NUM value
 * kept as a string. That makes the whole record 1 character long, or 2 as Length2.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_MEMBER_TEXT_GET", Length=1, Length2=2)]
	 public  class RSZX_IPAR_MEMBER_TEXT_GET : SAPStructure {
	  
		  private string _SELTP;
		  
		 
		  [XmlElement("SELTP")]
		  [SAP.Connector.RfcField(AbapName="SELTP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=0, Offset2=0)]
			   public  string SELTP {
			 get {
				 return _SELTP;
			 }
			 set {
				 _SELTP = value;
			}
		 }
		
	 }
}
