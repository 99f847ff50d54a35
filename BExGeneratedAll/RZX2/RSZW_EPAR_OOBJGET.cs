using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RZX2
{
	/// <summary>
	///  Structure RSZW_EPAR_OOBJGET.
	/// </summary>
	[RfcStructureAttribute(AbapName = "RSZW_EPAR_OOBJGET", Length = 1, Length2 = 2)]
	[Serializable()]
	public class RSZW_EPAR_OOBJGET : SAPStructure
	{
		/// <summary>
		/// A single one-character field, 2 wide. Unlike its siblings, this structure has no table
		/// form here.
		/// </summary>
		private string _DUMMY;

		/// <summary>
		/// Gets or sets the DUMMY field in the structure map. 
		/// </summary>
		[RfcFieldAttribute(AbapName = "DUMMY", RfcType = RFCTYPE.RFCTYPE_CHAR, Length = 1, Length2 = 2, Offset = 0, Offset2 = 0)]			
		[XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
		public string DUMMY
		{
			get
			{
				return _DUMMY;
			}
			set
			{
		        // The value is stored unchecked.
		        _DUMMY = value;	
			}
		}
	}
}
