/*
 * Holds one RSZX_IPAR_HIER_PROP_GET record of eight character fields laid end to end. Each
 * property simply stores or returns its string. Nothing here pads, cuts or checks values, so this
 * class does not catch a string longer than its Length. The RfcField attributes alone tie each
 * property to its place in the record.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 /// <summary>
	 /// Sum of the field lengths: 30 + 30 + 3 + 8 + 70 + 30 + 60 + 70 = 301. Each Offset is the
	 /// previous Offset plus its Length; for example, DATETO_EXT starts at 63 + 8 = 71. The Offset2
	 /// and Length2 values are exactly double, giving 602.
	 /// </summary>
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_HIER_PROP_GET", Length=301, Length2=602)]
	 public  class RSZX_IPAR_HIER_PROP_GET : SAPStructure {
	  
		  private string _IOBJNM;
		  
		  private string _HIENM;
		  
		  private string _VERSION;
		  
		  private string _DATETO;
		  
		  private string _DATETO_EXT;
		  
		  private string _NIOBJNM;
		  
		  private string _IOBJVL;
		  
		  private string _IOBJVL_EXT;
		  
		 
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
		  /// DATETO is declared as RFCTYPE_CHAR of Length 8, not as RFCTYPE_DATE like the date
		  /// fields of RSZX_IPAR_HLVL_GET, so the connector is told to treat it as plain
		  /// characters.
		  /// </summary>
		  [XmlElement("DATETO")]
		  [SAP.Connector.RfcField(AbapName="DATETO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=63, Offset2=126)]
			   public  string DATETO {
			 get {
				 return _DATETO;
			 }
			 set {
				 _DATETO = value;
			}
		 }
		  
		 
		  /// <summary>
		  /// Here the RfcField attribute comes before XmlElement, unlike most fields. Each
		  /// attribute is still read by its own type, so the order does not change either mapping.
		  /// </summary>
		  [SAP.Connector.RfcField(AbapName="DATETO_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=71, Offset2=142)]
		  [XmlElement("DATETO_--5fEXT")]
			   public  string DATETO_EXT {
			 get {
				 return _DATETO_EXT;
			 }
			 set {
				 _DATETO_EXT = value;
			}
		 }
		  
		 
		  [XmlElement("NIOBJNM")]
		  [SAP.Connector.RfcField(AbapName="NIOBJNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=141, Offset2=282)]
			   public  string NIOBJNM {
			 get {
				 return _NIOBJNM;
			 }
			 set {
				 _NIOBJNM = value;
			}
		 }
		  
		 
		  [XmlElement("IOBJVL")]
		  [SAP.Connector.RfcField(AbapName="IOBJVL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=171, Offset2=342)]
			   public  string IOBJVL {
			 get {
				 return _IOBJVL;
			 }
			 set {
				 _IOBJVL = value;
			}
		 }
		  
		 
		  [SAP.Connector.RfcField(AbapName="IOBJVL_EXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=231, Offset2=462)]
		  [XmlElement("IOBJVL_--5fEXT")]
			   public  string IOBJVL_EXT {
			 get {
				 return _IOBJVL_EXT;
			 }
			 set {
				 _IOBJVL_EXT = value;
			}
		 }
		
	 }
}
