/*
 * Row type mapped to the RFC structure RRX_CEL, with thirteen fields: eleven CHAR or NUM values
 * kept as strings and two INT values kept as int. Each property carries an RfcField layout for the
 * connector and an XmlElement name for XML serialization. Two byte layouts are declared,
 * Length/Offset and Length2/Offset2, so a change to any field width must move every later offset
 * in both.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    [RfcStructure(AbapName="RRX_CEL", Length=72, Length2=128)]
    public class RRX_CEL : SAPStructure
    {
	string _ELTUID1;
	string _ELTUID2;
	string _NUM_SCALE;
	string _NUM_PREC;
	string _EMPHASIS;
	string _PLEVEL;
	string _CUMUL;
	string _LAGGR;
	string _NSUBR;
	int _FLAT_POSIT;
	int _FLAT_S_POSIT;
	string _FLAT_S_TYP;
	string _FLAT_S_DIR;

	/// <summary>
	/// In the second layout character fields take twice the bytes: ELTUID1 is 25 wide at 0 in the
	/// first and 50 wide at 0 in the second, so ELTUID2 starts at 25 and 50.
	/// </summary>
	[XmlElement("ELTUID1", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="ELTUID1", RfcType=RFCTYPE.CHAR, Length=25, Length2=50, Offset=0, Offset2=0)]
	public string ELTUID1
	{
	get 
	{
	return _ELTUID1;
	}
	set 
	{
	_ELTUID1 = value;
	}
	}

	[XmlElement("ELTUID2", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="ELTUID2", RfcType=RFCTYPE.CHAR, Length=25, Length2=50, Offset=25, Offset2=50)]
	public string ELTUID2
	{
	get 
	{
	return _ELTUID2;
	}
	set 
	{
	_ELTUID2 = value;
	}
	}

	[RfcField(AbapName="NUM_SCALE", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=50, Offset2=100)]
	[XmlElement("NUM_SCALE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string NUM_SCALE
	{
	get 
	{
	return _NUM_SCALE;
	}
	set 
	{
	_NUM_SCALE = value;
	}
	}

	[RfcField(AbapName="NUM_PREC", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=51, Offset2=102)]
	[XmlElement("NUM_PREC", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string NUM_PREC
	{
	get 
	{
	return _NUM_PREC;
	}
	set 
	{
	_NUM_PREC = value;
	}
	}

	[RfcField(AbapName="EMPHASIS", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=52, Offset2=104)]
	[XmlElement("EMPHASIS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string EMPHASIS
	{
	get 
	{
	return _EMPHASIS;
	}
	set 
	{
	_EMPHASIS = value;
	}
	}

	[RfcField(AbapName="PLEVEL", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=53, Offset2=106)]
	[XmlElement("PLEVEL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string PLEVEL
	{
	get 
	{
	return _PLEVEL;
	}
	set 
	{
	_PLEVEL = value;
	}
	}

	[XmlElement("CUMUL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="CUMUL", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=54, Offset2=108)]
	public string CUMUL
	{
	get 
	{
	return _CUMUL;
	}
	set 
	{
	_CUMUL = value;
	}
	}

	/// <summary>
	/// LAGGR is NUM yet typed string here, so this class does no numeric parsing; it spans 55–57 in
	/// the first layout and 110–114 in the second.
	/// </summary>
	[XmlElement("LAGGR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="LAGGR", RfcType=RFCTYPE.NUM, Length=2, Length2=4, Offset=55, Offset2=110)]
	public string LAGGR
	{
	get 
	{
	return _LAGGR;
	}
	set 
	{
	_LAGGR = value;
	}
	}

	[XmlElement("NSUBR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="NSUBR", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=57, Offset2=114)]
	public string NSUBR
	{
	get 
	{
	return _NSUBR;
	}
	set 
	{
	_NSUBR = value;
	}
	}

	/// <summary>
	/// FLAT_POSIT starts at 60 although NSUBR ends at 58, leaving two unused bytes that put the
	/// 4-byte INT on a multiple of 4; in the second layout NSUBR ends at 116, already a multiple of
	/// 4, so there is no gap. INT keeps Length 4 in both layouts.
	/// </summary>
	[XmlElement("FLAT_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="FLAT_POSIT", RfcType=RFCTYPE.INT, Length=4, Length2=4, Offset=60, Offset2=116)]
	public int FLAT_POSIT
	{
	get 
	{
	return _FLAT_POSIT;
	}
	set 
	{
	_FLAT_POSIT = value;
	}
	}

	[RfcField(AbapName="FLAT_S_POSIT", RfcType=RFCTYPE.INT, Length=4, Length2=4, Offset=64, Offset2=120)]
	[XmlElement("FLAT_S_POSIT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public int FLAT_S_POSIT
	{
	get 
	{
	return _FLAT_S_POSIT;
	}
	set 
	{
	_FLAT_S_POSIT = value;
	}
	}

	[RfcField(AbapName="FLAT_S_TYP", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=68, Offset2=124)]
	[XmlElement("FLAT_S_TYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string FLAT_S_TYP
	{
	get 
	{
	return _FLAT_S_TYP;
	}
	set 
	{
	_FLAT_S_TYP = value;
	}
	}

	/// <summary>
	/// FLAT_S_DIR ends at 70, and Length 72 pads the structure to a multiple of 4; in the second
	/// layout it ends at 128, exactly Length2.
	/// </summary>
	[RfcField(AbapName="FLAT_S_DIR", RfcType=RFCTYPE.CHAR, Length=1, Length2=2, Offset=69, Offset2=126)]
	[XmlElement("FLAT_S_DIR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string FLAT_S_DIR
	{
	get 
	{
	return _FLAT_S_DIR;
	}
	set 
	{
	_FLAT_S_DIR = value;
	}
	}
    }
    
}
