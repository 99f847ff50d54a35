/*
 * Row type mapped to the RFC structure RRX_AXIS_INFO, holding three NUM fields as strings that are
 * also serialized to XML as unqualified elements.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RRXWS
{
    [Serializable()]
    [RfcStructure(AbapName="RRX_AXIS_INFO", Length=12, Length2=24)]
    public class RRX_AXIS_INFO : SAPStructure
    {
	string _AXIS;
	string _NCHARS;
	string _NCOORDS;

	/// <summary>
	/// Two byte layouts are declared: AXIS 0–3, NCHARS 3–6 and NCOORDS 6–12 give Length 12, and
	/// with every width doubled the Offset2 values end at 24, which matches Length2.
	/// </summary>
	[RfcField(AbapName="AXIS", RfcType=RFCTYPE.NUM, Length=3, Length2=6, Offset=0, Offset2=0)]
	[XmlElement("AXIS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string AXIS
	{
	get 
	{
	return _AXIS;
	}
	set 
	{
	_AXIS = value;
	}
	}

	[XmlElement("NCHARS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	[RfcField(AbapName="NCHARS", RfcType=RFCTYPE.NUM, Length=3, Length2=6, Offset=3, Offset2=6)]
	public string NCHARS
	{
	get 
	{
	return _NCHARS;
	}
	set 
	{
	_NCHARS = value;
	}
	}

	[RfcField(AbapName="NCOORDS", RfcType=RFCTYPE.NUM, Length=6, Length2=12, Offset=6, Offset2=12)]
	[XmlElement("NCOORDS", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
	public string NCOORDS
	{
	get 
	{
	return _NCOORDS;
	}
	set 
	{
	_NCOORDS = value;
	}
	}
    }
    
}
