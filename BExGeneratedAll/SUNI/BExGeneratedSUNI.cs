/*
 * Client proxy for calling the RFC function FUNCTION_EXISTS through the SAP Connector. The
 * constructors pass an optional connection string or component container on to SAPClient.
 * FUNCTION_EXISTS then sends one function name and unpacks the four values returned by SAPInvoke
 * into out parameters. The attributes supply the ABAP names and widths for RFC, and the SOAP
 * element names for web-service use.
 */
using System.Xml.Serialization;
using System;
using System.ComponentModel;
using SAP.Connector;
using System.Web.Services.Protocols;


namespace dramevel.bi.et.Communication.SUNI {
	[System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions"), Serializable()]
	public class BExGeneratedSUNI: SAPClient
	{
		public const string FUNCTION_NOT_EXIST = "FUNCTION_NOT_EXIST";

		public BExGeneratedSUNI()
		{
		}

		public BExGeneratedSUNI(string connectionString): base(connectionString)
		{
		}

		public BExGeneratedSUNI(IContainer container): base(container)
		{
		}

		[SoapDocumentMethod("http://tempuri.org/FUNCTION_EXISTS", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="FUNCTION_EXISTS", ResponseElementName="FUNCTION_EXISTS.Response"), RfcMethod(AbapName="FUNCTION_EXISTS")]
		public virtual void FUNCTION_EXISTS([RfcParameter(AbapName="FUNCNAME", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=RFCINOUT.IN, Length=30, Length2=60), XmlElement("FUNCNAME", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] string FUNCNAME, [RfcParameter(AbapName="GROUP", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.OUT, Length=26, Length2=52), XmlElement("GROUP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out string GROUP, [RfcParameter(AbapName="INCLUDE", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.OUT, Length=40, Length2=80), XmlElement("INCLUDE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out string INCLUDE, [RfcParameter(AbapName="NAMESPACE", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.OUT, Length=10, Length2=20), XmlElement("NAMESPACE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out string NAMESPACE, [RfcParameter(AbapName="STR_AREA", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=RFCINOUT.OUT, Length=26, Length2=52), XmlElement("STR_AREA", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out string STR_AREA)
		{
			// Only FUNCNAME, at most 30 characters, is sent. The assignments below read the
			// returned array by position in the order GROUP, INCLUDE, NAMESPACE, STR_AREA,
			// matching the order of the out parameters, so reordering those parameters would mix
			// up the results.
			object[] results = this.SAPInvoke("FUNCTION_EXISTS", new object[] { 
			                FUNCNAME});
			GROUP = ((string)(results[0]));
			INCLUDE = ((string)(results[1]));
			NAMESPACE = ((string)(results[2]));
			STR_AREA = ((string)(results[3]));
		}
	}
}
