/*
 * Maps a 50-character RFC structure of two 25-character fields to a .NET object. VIRTUAL fills
 * offsets 0 to 25 and ACTUAL 25 to 50. In the doubled layout each length and offset is twice that,
 * ending at 100.
 */
namespace dramevel.bi.et.Communication.RZX0
{
	using SAP.Connector; 
	
	
	/// <summary>
	///SAP Abap Structure RSZ_X_UID_SERVER
	/// </summary>
	[SAP.Connector.RfcStructureAttribute(AbapName="RSZ_X_UID_SERVER", Length=50, Length2=100)]
	[System.Serializable()]
	public class RSZ_X_UID_SERVER : SAPStructure
	{

		private string _VIRTUAL;
		private string _ACTUAL;

		[System.Xml.Serialization.XmlElementAttribute("VIRTUAL")]
        [RfcFieldAttribute(AbapName="VIRTUAL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
		public string VIRTUAL
		{
			get
			{
				return _VIRTUAL;
			}
			set
			{
				_VIRTUAL = value;
			}
		}

		[System.Xml.Serialization.XmlElementAttribute("ACTUAL")]
        [RfcFieldAttribute(AbapName="ACTUAL", RfcType=RFCTYPE.RFCTYPE_CHAR, Length=25, Length2=50, Offset=25, Offset2=50)]
		public string ACTUAL
		{
			get
			{
				return _ACTUAL;
			}
			set
			{
				_ACTUAL = value;
			}
		}

	}
}
