/*
 * Maps the ABAP structure RSZ_X_INFOPROV_CAPABILITIES to a serializable record for the SAP
 * connector. It holds three one-character CHAR fields packed back to back at offsets 0, 1 and 2,
 * so the record is 3 long. In the second layout every length and offset is doubled (6 in all).
 */
using System;
using System.Xml.Serialization;
using System.ComponentModel.Design.Serialization;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
	/// <summary>
	/// SAP RFC ABAP Structure: RSZ_X_INFOPROV_CAPABILITIES
	/// </summary>
	[RfcStructureAttribute(AbapName="RSZ_X_INFOPROV_CAPABILITIES",Length=3,Length2=6)]
	[Serializable()]
	public class RSZ_X_INFOPROV_CAPABILITIES : SAPStructure
	{
		/// <summary>
		/// The properties pass these values through unchecked, so nothing here enforces the
		/// one-character field length.
		/// </summary>
		private string _INPUT_ALLOWED;
		private string _FILTER_EXIST;
		private string _SHEET_EXIST;

		/// <summary>
		/// Capabilities ... 
		/// </summary>		
		[RfcFieldAttribute(AbapName="INPUT_ALLOWED", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=0, Offset2=0)]
		[XmlElement(ElementName="INPUT_--5fALLOWED")]
		public string INPUT_ALLOWED 
		{
			get { return _INPUT_ALLOWED; }
			set { _INPUT_ALLOWED = value; }
		}
		
		/// <summary>
		/// Capabilities: Filter exists 
		/// </summary>		
		[RfcFieldAttribute(AbapName="FILTER_EXIST", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=1, Offset2=2)]
		[XmlElement(ElementName="FILTER_--5fEXIST")]
		public string FILTER_EXIST 
		{
			// FILTER_EXIST directly follows INPUT_ALLOWED at offset 1, and SHEET_EXIST follows at
			// offset 2, so a changed length must shift the later offsets and the structure Length
			// to match.
			get { return _FILTER_EXIST; }
			set { _FILTER_EXIST = value; }
		}
		
		/// <summary>
		/// Data Layout and Characteristics as Formula Sheet for Navigation 
		/// </summary>		
		[RfcFieldAttribute(AbapName="SHEET_EXIST", RfcType=RFCTYPE.RFCTYPE_CHAR,Length=1, Length2=2,Offset=2, Offset2=4)]
		[XmlElement(ElementName="SHEET_--5fEXIST")]
		public string SHEET_EXIST 
		{
			get { return _SHEET_EXIST; }
			set { _SHEET_EXIST = value; }
		}
	}
}
