/*
 * Carries the single 30-character IOBJNM field of RSZX_IPAR_GEO_COORD_GET, so the whole record is
 * 30 characters, or 60 as Length2. The property only stores and returns the string.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_GEO_COORD_GET", Length=30, Length2=60)]
	 public  class RSZX_IPAR_GEO_COORD_GET : SAPStructure {
	  
		  private string _IOBJNM;
		  
		 
		  [XmlElement("IOBJNM")]
		  [SAP.Connector.RfcField(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
			   public  string IOBJNM {
			 get {
				 return _IOBJNM;
			 }
			 set {
				 _IOBJNM = value;
			}
		 }
		
	 }
}
