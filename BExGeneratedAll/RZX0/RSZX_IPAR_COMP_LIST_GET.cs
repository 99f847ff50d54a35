/*
 * Holds the four one-character fields of an RSZX_IPAR_COMP_LIST_GET record, each behind a plain
 * getter and setter that store the string without any check.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 /// <summary>
	 /// Offsets run 0, 1, 2, 3 with Length 1 each, which gives the declared Length of 4 and Length2
	 /// of 8. Adding or reordering a field means changing every later Offset, every later Offset2
	 /// and both totals.
	 /// </summary>
	 [System.SerializableAttribute()]
	 [SAP.Connector.RfcStructureAttribute(AbapName="RSZX_IPAR_COMP_LIST_GET", Length=4, Length2=8)]
	 public  class RSZX_IPAR_COMP_LIST_GET : SAPStructure {
	  
		  private string _READ_ALL;
		  
		  private string _EXPAND_NO_CHILDREN;
		  
		  private string _RETURN_GENUNIID;
		  
		  private string _ADD_NEW_QRY_NODE;
		  
		 
		  /// <summary>
		  /// Each XML element name has "--5f" where the ABAP name has an underscore, so XML written
		  /// from this class reads back only under these exact element names.
		  /// </summary>
		  [XmlElement("READ_--5fALL")]
		  [SAP.Connector.RfcField(AbapName="READ_ALL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=0, Offset2=0)]
			   public  string READ_ALL {
			 get {
				 return _READ_ALL;
			 }
			 set {
				 _READ_ALL = value;
			}
		 }
		  
		 
		  [XmlElement("EXPAND_--5fNO_--5fCHILDREN")]
		  [SAP.Connector.RfcField(AbapName="EXPAND_NO_CHILDREN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=1, Offset2=2)]
			   public  string EXPAND_NO_CHILDREN {
			 get {
				 return _EXPAND_NO_CHILDREN;
			 }
			 set {
				 _EXPAND_NO_CHILDREN = value;
			}
		 }
		  
		 
		  [XmlElement("RETURN_--5fGENUNIID")]
		  [SAP.Connector.RfcField(AbapName="RETURN_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=2, Offset2=4)]
			   public  string RETURN_GENUNIID {
			 get {
				 return _RETURN_GENUNIID;
			 }
			 set {
				 _RETURN_GENUNIID = value;
			}
		 }
		  
		 
		  [XmlElement("ADD_--5fNEW_--5fQRY_--5fNODE")]
		  [SAP.Connector.RfcField(AbapName="ADD_NEW_QRY_NODE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=3, Offset2=6)]
			   public  string ADD_NEW_QRY_NODE {
			 get {
				 return _ADD_NEW_QRY_NODE;
			 }
			 set {
				 _ADD_NEW_QRY_NODE = value;
			}
		 }
		
	 }
}
