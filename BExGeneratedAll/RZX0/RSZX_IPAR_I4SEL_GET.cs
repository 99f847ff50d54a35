/*
 * Holds one RSZX_IPAR_I4SEL_GET record: three 30-character names followed by two numeric-text
 * fields. Every property stores and returns a string with no check on length or content.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 /// <summary>
	 /// The total of 96 comes from 30 + 30 + 30 + 4 + 2. ATTRINM starts at 60 and HANDLE at 90, and
	 /// each Offset2 and Length2 is double its counterpart, giving 192.
	 /// </summary>
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_I4SEL_GET", Length=96, Length2=192)]
	 public  class RSZX_IPAR_I4SEL_GET : SAPStructure {
	  
		  private string _INFOCUBE;
		  
		  private string _IOBJNM;
		  
		  private string _ATTRINM;
		  
		  private string _HANDLE;
		  
		  private string _CONTEXT;
		  
		 
		  [XmlElement("INFOCUBE")]
		  [SAP.Connector.RfcField(AbapName="INFOCUBE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=0, Offset2=0)]
			   public  string INFOCUBE {
			 get {
				 return _INFOCUBE;
			 }
			 set {
				 _INFOCUBE = value;
			}
		 }
		  
		 
		  [XmlElement("IOBJNM")]
		  [SAP.Connector.RfcField(AbapName="IOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=30, Offset2=60)]
			   public  string IOBJNM {
			 get {
				 return _IOBJNM;
			 }
			 set {
				 _IOBJNM = value;
			}
		 }
		  
		 
		  [XmlElement("ATTRINM")]
		  [SAP.Connector.RfcField(AbapName="ATTRINM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=60, Offset2=120)]
			   public  string ATTRINM {
			 get {
				 return _ATTRINM;
			 }
			 set {
				 _ATTRINM = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// HANDLE and CONTEXT are RFCTYPE_NUM with Lengths 4 and 2, the same sizes as the fields
		  /// of those names in RSZX_IPAR_HLVL_GET, but they sit at offsets 90 and 94 here.
		  /// </summary>
		  [XmlElement("HANDLE")]
		  [SAP.Connector.RfcField(AbapName="HANDLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=4, Length2=8, Offset=90, Offset2=180)]
			   public  string HANDLE {
			 get {
				 return _HANDLE;
			 }
			 set {
				 _HANDLE = value;
			}
		 }
		  
		 
		  [XmlElement("CONTEXT")]
		  [SAP.Connector.RfcField(AbapName="CONTEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=2, Length2=4, Offset=94, Offset2=188)]
			   public  string CONTEXT {
			 get {
				 return _CONTEXT;
			 }
			 set {
				 _CONTEXT = value;
			}
		 }
		
	 }
}
