/*
 * Row type mapped to the RFC structure RRX_CON, with ten fields that are all typed string, the NUM
 * ones included. Each property carries an RfcField entry for the connector's byte layout and an
 * XmlElement name for XML serialization. The backing fields have no initializers, so a new row
 * starts with every value null.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    [RfcStructure(AbapName="RRX_CON", Length=122, Length2=244)]
    public class RRX_CON : SAPStructure
    {
	string _ELTUID;
	string _DESCRIPTION;
	string _ACTIVE;
	string _CONTYPE;
	string _EXCABSREL;
	string _IOBJNM;
	string _STATIC;
	string _EXC_NO_DISP_CELL;
	string _EXC_DISP_TUPLE;
	string _EXC_BEF_LISTCALC;

	/// <summary>
	/// Fields are packed with no gaps: ELTUID 0–25, DESCRIPTION 25–85, then single-byte fields from
	/// 85 with IOBJNM at 88–118 among them, and EXC_BEF_LISTCALC ends at 122, which equals Length.
	/// </summary>
	[XmlElement("ELTUID", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="ELTUID", RfcType=RFCTYPE.CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
	public string ELTUID
	{
	get 
	{
	return _ELTUID;
	}
	set 
	{
	_ELTUID = value;
	}
	}

	/// <summary>
	/// Every field is CHAR or NUM, so the second layout doubles each width and offset exactly:
	/// DESCRIPTION moves from 25 to 50 and grows from 60 to 120, and the last field ends at 244,
	/// which equals Length2.
	/// </summary>
	[XmlElement("DESCRIPTION", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="DESCRIPTION", RfcType=RFCTYPE.CHAR, Length=60, Length2=120, Offset=25, Offset2=50)]
	public string DESCRIPTION
	{
	get 
	{
	return _DESCRIPTION;
	}
	set 
	{
	_DESCRIPTION = value;
	}
	}

	[XmlElement("ACTIVE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="ACTIVE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=85, Offset2=170)]
	public string ACTIVE
	{
	get 
	{
	return _ACTIVE;
	}
	set 
	{
	_ACTIVE = value;
	}
	}

	[RfcField(AbapName="CONTYPE", RfcType=RFCTYPE.NUM, Length=1, Length2=2, Offset=86, Offset2=172)]
	[XmlElement("CONTYPE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string CONTYPE
	{
	get 
	{
	return _CONTYPE;
	}
	set 
	{
	_CONTYPE = value;
	}
	}

	[RfcField(AbapName="EXCABSREL", RfcType=RFCTYPE.NUM, Length=1, Length2=2, Offset=87, Offset2=174)]
	[XmlElement("EXCABSREL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string EXCABSREL
	{
	get 
	{
	return _EXCABSREL;
	}
	set 
	{
	_EXCABSREL = value;
	}
	}

	/// <summary>
	/// Any change to IOBJNM's width must shift STATIC and the three fields after it in both
	/// layouts, and Length and Length2 must be updated to match.
	/// </summary>
	[RfcField(AbapName="IOBJNM", RfcType=RFCTYPE.CHAR, Length=30, Length2=60, Offset=88, Offset2=176)]
	[XmlElement("IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string IOBJNM
	{
	get 
	{
	return _IOBJNM;
	}
	set 
	{
	_IOBJNM = value;
	}
	}

	[XmlElement("STATIC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="STATIC", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=118, Offset2=236)]
	public string STATIC
	{
	get 
	{
	return _STATIC;
	}
	set 
	{
	_STATIC = value;
	}
	}

	[RfcField(AbapName="EXC_NO_DISP_CELL", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=119, Offset2=238)]
	[XmlElement("EXC_NO_DISP_CELL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string EXC_NO_DISP_CELL
	{
	get 
	{
	return _EXC_NO_DISP_CELL;
	}
	set 
	{
	_EXC_NO_DISP_CELL = value;
	}
	}

	[XmlElement("EXC_DISP_TUPLE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="EXC_DISP_TUPLE", RfcType=RFCTYPE.NUM, Length=1, Length2=2, Offset=120, Offset2=240)]
	public string EXC_DISP_TUPLE
	{
	get 
	{
	return _EXC_DISP_TUPLE;
	}
	set 
	{
	_EXC_DISP_TUPLE = value;
	}
	}

	[RfcField(AbapName="EXC_BEF_LISTCALC", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=121, Offset2=242)]
	[XmlElement("EXC_BEF_LISTCALC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string EXC_BEF_LISTCALC
	{
	get 
	{
	return _EXC_BEF_LISTCALC;
	}
	set 
	{
	_EXC_BEF_LISTCALC = value;
	}
	}
    }
    
}
