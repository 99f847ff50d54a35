/*
 * Holds the RSZX_IPAR_IC_LIST_GET record, whose only field DUMMY is one character at offset 0, so
 * the record is 1 character long (2 as Length2).
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_IC_LIST_GET", Length=1, Length2=2)]
	 public  class RSZX_IPAR_IC_LIST_GET : SAPStructure {
	  
		  private string _DUMMY;
		  
		 
		  [XmlElement("DUMMY")]
		  [SAP.Connector.RfcField(AbapName="DUMMY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
			   public  string DUMMY {
			 get {
				 return _DUMMY;
			 }
			 set {
				 _DUMMY = value;
			}
		 }
		
	 }
}
