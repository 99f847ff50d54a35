/*
 * Wraps a set of remote ABAP function modules as typed C# methods on an SAP .NET Connector client,
 * together with the structure and table classes their parameters carry. Each method packs its
 * arguments into an object array, hands it to the inherited SAPInvoke with the function's ABAP
 * name, and reads any outputs back out of the returned array by position. RfcParameter and
 * RfcField attributes give each value's ABAP name, type, direction, length and offset, while
 * XmlElement and SoapDocumentMethod attributes give the matching SOAP shape. RRX_VARTable and
 * W3HTMLTable are typed row lists that travel by ref through RSAH_LAUNCH_EXCEL and
 * RSAH_DISPLAY_REPORT_F4. The class keeps no state of its own; the methods share only what the
 * base client holds, such as the connection string passed in by a constructor.
 */
using System.Xml.Serialization;
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using SAP.Connector;
using System.Web.Services;
using System.Web.Services.Protocols;

namespace dramevel.bi.et.Communication.RSAH
{
    /// <summary>
    /// Serializable lets instances pass through .NET serialization, and the binding attribute
    /// places every SOAP method below in the urn:sap-com:document:sap:rfc:functions namespace used
    /// by each request and response element.
    /// </summary>
    [Serializable()]
    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
    public class BExGeneratedRSAH : SAP.Connector.SAPClient
    {
	
	/// <summary>
	/// Each of these constants holds a string equal to its own name, spelled exactly as the
	/// identifier, so any comparison against them matches that literal text and not a corrected
	/// spelling.
	/// </summary>
	public const string CONNECT_FALIED = "CONNECT_FALIED"; //$NON-NLS-1$
	public const string NOT_INIT = "NOT_INIT"; //$NON-NLS-1$
	public const string NOT_REGISTERED = "NOT_REGISTERED"; //$NON-NLS-1$
	public const string EXCEL_VIEWER_NOT_INSTALLED = "EXCEL_VIEWER_NOT_INSTALLED"; //$NON-NLS-1$
	public const string EXCEL_WRONG_VERSION = "EXCEL_WRONG_VERSION"; //$NON-NLS-1$
	public const string WORKBOOK_NOT_ACTIVE = "WORKBOOK_NOT_ACTIVE"; //$NON-NLS-1$
	public const string WORKBOOK_NOT_FOUND = "WORKBOOK_NOT_FOUND"; //$NON-NLS-1$
	public const string FAILED = "FAILED"; //$NON-NLS-1$

	/// <summary>
	/// Builds a client with nothing passed to the base, so any connection details must come through
	/// members of SAP.Connector.SAPClient before a call.
	/// </summary>
	public BExGeneratedRSAH() {
	}
	
	
	/// <summary>
	/// Hands the connection string straight to the base client; this class neither parses nor
	/// stores it.
	/// </summary>
	public BExGeneratedRSAH( string connectionString )
	: base(connectionString)
	{
	}

	/// <summary>
	/// Lets the client be placed in a System.ComponentModel container, which the base receives
	/// unchanged.
	/// </summary>
	public BExGeneratedRSAH( System.ComponentModel.IContainer container ) : base(container)
	{
	}
    
    
		/// <summary>
		/// Calls RSAH_BIW_CALL_SERVER with four CHAR inputs; GWHOST, GWSERV and PROGID are marked
		/// required and only I_HIDE_SAPGUI is optional, and the call returns nothing to the caller.
		/// </summary>
		[RfcMethod(AbapName="RSAH_BIW_CALL_SERVER")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_BIW_CALL_SERVER", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_BIW_CALL_SERVER", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_BIW_CALL_SERVER.Response")]
    public virtual void RSAH_BIW_CALL_SERVER([XmlElement("GWHOST", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="GWHOST", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN, Length=100, Length2=200)] string GWHOST, [XmlElement("GWSERV", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="GWSERV", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN, Length=32, Length2=64)] string GWSERV, [XmlElement("I_HIDE_SAPGUI", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="I_HIDE_SAPGUI", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2)] string I_HIDE_SAPGUI, [XmlElement("PROGID", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="PROGID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN, Length=32, Length2=64)] string PROGID){
	// The array follows the order of the method's parameters, so a change to the signature's order
	// must be matched here; the returned array is ignored because the function declares no
	// outputs.
	SAPInvoke("RSAH_BIW_CALL_SERVER", new object[] {
				GWHOST,
				GWSERV,
				I_HIDE_SAPGUI,
				PROGID});
	}
	
		/// <summary>
		/// Calls RSAH_LAUNCH_EXCEL with four optional CHAR inputs and the I_T_VAR table, which is
		/// both sent and received because its direction is INOUT.
		/// </summary>
		[RfcMethod(AbapName="RSAH_LAUNCH_EXCEL")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_LAUNCH_EXCEL", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_LAUNCH_EXCEL", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_LAUNCH_EXCEL.Response")]
    public virtual void RSAH_LAUNCH_EXCEL([RfcParameter(AbapName="I_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=25, Length2=50), XmlElement("I_GENUNIID", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] string I_GENUNIID, [RfcParameter(AbapName="I_HIDE_SAPGUI", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2), XmlElement("I_HIDE_SAPGUI", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] string I_HIDE_SAPGUI, [RfcParameter(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2), XmlElement("I_OBJVERS", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] string I_OBJVERS, [XmlElement("I_WORKBOOKID", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="I_WORKBOOKID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=25, Length2=50)] string I_WORKBOOKID, [XmlArray("I_T_VAR", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="I_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_VARTable I_T_VAR){
	// The table is passed as the fifth element, after the four strings, in the same order as the
	// signature.
	object[] results = SAPInvoke("RSAH_LAUNCH_EXCEL", new object[] {
				I_GENUNIID,
				I_HIDE_SAPGUI,
				I_OBJVERS,
				I_WORKBOOKID,
				I_T_VAR});
	// The only output is the INOUT table, so it sits at index 0 of the results; the caller's
	// I_T_VAR variable is reassigned to that object, and the cast throws InvalidCastException if
	// the element is not an RRX_VARTable.
	I_T_VAR = ((RRX_VARTable)(results[0]));
	}
	
		/// <summary>
		/// Sends a single required TRANSACTION value of up to 20 characters to
		/// RSAH_LAUNCH_TRANSACTION_SLAVE and reads nothing back.
		/// </summary>
		[RfcMethod(AbapName="RSAH_LAUNCH_TRANSACTION_SLAVE")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_LAUNCH_TRANSACTION_SLAVE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_LAUNCH_TRANSACTION_SLAVE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_LAUNCH_TRANSACTION_SLAVE.Response")]
    public virtual void RSAH_LAUNCH_TRANSACTION_SLAVE([XmlElement("TRANSACTION", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="TRANSACTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN, Length=20, Length2=40)] string TRANSACTION){
	SAPInvoke("RSAH_LAUNCH_TRANSACTION_SLAVE", new object[] {
				TRANSACTION});
	}
	
		/// <summary>
		/// Passes the optional one-character SWITCH to RSAH_ENSURE_GUI_VISIBLE; the call has no
		/// outputs.
		/// </summary>
		[RfcMethod(AbapName="RSAH_ENSURE_GUI_VISIBLE")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_ENSURE_GUI_VISIBLE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_ENSURE_GUI_VISIBLE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_ENSURE_GUI_VISIBLE.Response")]
    public virtual void RSAH_ENSURE_GUI_VISIBLE([XmlElement("SWITCH", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="SWITCH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2)] string SWITCH){
	SAPInvoke("RSAH_ENSURE_GUI_VISIBLE", new object[] {
				SWITCH});
	}
	
		/// <summary>
		/// Calls RSAH_DISPLAY_REPORT_F4 with an optional title, returning the INT E_SUBRC through
		/// out and the E_GENUNIID table through ref.
		/// </summary>
		[RfcMethod(AbapName="RSAH_DISPLAY_REPORT_F4")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_DISPLAY_REPORT_F4", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_DISPLAY_REPORT_F4", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_DISPLAY_REPORT_F4.Response")]
    public virtual void RSAH_DISPLAY_REPORT_F4([XmlElement("I_TITLE", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="I_TITLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=70, Length2=140)] string I_TITLE, [XmlElement("E_SUBRC", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=4, Length2=4)] out int E_SUBRC, [XmlArray("E_T_GENUNIID", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="E_T_GENUNIID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref W3HTMLTable E_T_GENUNIID){
	// Only the inputs go into the array: I_TITLE and the INOUT table; E_SUBRC is OUT only and so
	// has no slot here.
	object[] results = SAPInvoke("RSAH_DISPLAY_REPORT_F4", new object[] {
				I_TITLE,
				E_T_GENUNIID});
	// Outputs come back in signature order, so E_SUBRC is results[0] and the table is results[1];
	// the cast unboxes, so the element must be a boxed int or the call throws.
	E_SUBRC = ((int)(results[0]));
	// Reassigns the caller's table variable to the returned W3HTMLTable at index 1.
	E_T_GENUNIID = ((W3HTMLTable)(results[1]));
	}
	
		/// <summary>
		/// Same shape as RSAH_LAUNCH_TRANSACTION_SLAVE, but aimed at
		/// RSAH_LAUNCH_TRANSACTION_MASTER: one required TRANSACTION input and no outputs.
		/// </summary>
		[RfcMethod(AbapName="RSAH_LAUNCH_TRANSACTION_MASTER")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_LAUNCH_TRANSACTION_MASTER", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_LAUNCH_TRANSACTION_MASTER", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_LAUNCH_TRANSACTION_MASTER.Response")]
    public virtual void RSAH_LAUNCH_TRANSACTION_MASTER([XmlElement("TRANSACTION", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="TRANSACTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN, Length=20, Length2=40)] string TRANSACTION){
	SAPInvoke("RSAH_LAUNCH_TRANSACTION_MASTER", new object[] {
				TRANSACTION});
	}
	
		/// <summary>
		/// Sends three optional CHAR values, CLIENT, LANGU and USER, of at most 3, 2 and 12
		/// characters, to RSAH_BIW_SERVER.
		/// </summary>
		[RfcMethod(AbapName="RSAH_BIW_SERVER")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_BIW_SERVER", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_BIW_SERVER", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_BIW_SERVER.Response")]
    public virtual void RSAH_BIW_SERVER([XmlElement("CLIENT", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="CLIENT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=3, Length2=6)] string CLIENT, [XmlElement("LANGU", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="LANGU", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=2, Length2=4)] string LANGU, [XmlElement("USER", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="USER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=12, Length2=24)] string USER){
	SAPInvoke("RSAH_BIW_SERVER", new object[] {
				CLIENT,
				LANGU,
				USER});
	}
	
		/// <summary>
		/// Fetches two strings from RSAH_GET_ROUTING_INFO through out parameters, a host of up to
		/// 100 characters and a service of up to 32.
		/// </summary>
		[RfcMethod(AbapName="RSAH_GET_ROUTING_INFO")]
		[SoapDocumentMethod("http://tempuri.org/RSAH_GET_ROUTING_INFO", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSAH_GET_ROUTING_INFO", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSAH_GET_ROUTING_INFO.Response")]
    public virtual void RSAH_GET_ROUTING_INFO([XmlElement("E_DECORATE_GWHOST", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="E_DECORATE_GWHOST", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=100, Length2=200)] out string E_DECORATE_GWHOST, [XmlElement("E_DECORATE_GWSERVICE", IsNullable = false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
												[RfcParameter(AbapName="E_DECORATE_GWSERVICE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=32, Length2=64)] out string E_DECORATE_GWSERVICE){
	// The function takes no inputs, so an empty array is passed rather than null.
	object[] results = SAPInvoke("RSAH_GET_ROUTING_INFO", new object[0]);
	// With no INOUT parameters, the two OUT values fill the results in signature order: host at
	// index 0, service at index 1.
	E_DECORATE_GWHOST = ((string)(results[0]));
	E_DECORATE_GWSERVICE = ((string)(results[1]));
	}
    }

	/// <summary>
	/// One row of the I_T_VAR table; its RfcStructure attribute gives a total of 568 in the Length
	/// layout and 1112 in the Length2 layout, which must cover the last field plus any padding.
	/// </summary>
	[Serializable()]
    [RfcStructure(AbapName="RRX_VAR", Length=568, Length2=1112)]
    public class RRX_VAR
	: SAP.Connector.SAPStructure
	{
		/// <summary>
		/// Backing fields for the properties below; none is initialised, so each string starts as
		/// null and each int as zero until set.
		/// </summary>
		private string _VNAM;
		private string _VARTYP;
		private string _VPARSEL;
		private string _SIGN;
		private string _OPT;
		private string _LOW;
		private string _LOW_EXT;
		private string _HIGH;
		private string _HIGH_EXT;
		private string _LOWTXT;
		private int _LOWTXT_LEN;
		private string _HIGHTXT;
		private int _HIGHTXT_LEN;
		private string _HRYTXT;
		private int _HRYTXT_LEN;
		private string _VTXT;
		private int _VTXT_LEN;
		private string _HELP_AVAIL;
		private string _MSG_NR;
		private string _IOBJNM;
		
        /// <summary>
        /// Each property carries Offset and Offset2 for two layouts; for the CHAR fields before
        /// LOWTXT_LEN, Length2 and Offset2 are exactly double Length and Offset, for example LOW at
        /// 13 and 26.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VNAM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="VNAM", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=0, Offset2=0)]
		public string VNAM {
			get {
				return _VNAM;
			}
			set {
				_VNAM = value;
			}
		}
        /// <summary>
        /// Declared RFCTYPE_NUM yet held as a C# string, so this class does no numeric conversion
        /// on it.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("VARTYP", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="VARTYP", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_NUM, Length=1, Length2=2, Offset=8, Offset2=16)]
		public string VARTYP {
			get {
				return _VARTYP;
			}
			set {
				_VARTYP = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("VPARSEL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="VPARSEL", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=9, Offset2=18)]
		public string VPARSEL {
			get {
				return _VPARSEL;
			}
			set {
				_VPARSEL = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("SIGN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="SIGN", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=10, Offset2=20)]
		public string SIGN {
			get {
				return _SIGN;
			}
			set {
				_SIGN = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("OPT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="OPT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=11, Offset2=22)]
		public string OPT {
			get {
				return _OPT;
			}
			set {
				_OPT = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("LOW", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="LOW", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=13, Offset2=26)]
		public string LOW {
			get {
				return _LOW;
			}
			set {
				_LOW = value;
			}
		}
        /// <summary>
        /// LOW_EXT begins at 73 because LOW starts at 13 and spans 60, giving 13 + 60 = 73; the
        /// Length2 layout gives 26 + 120 = 146.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LOW_EXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="LOW_EXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=73, Offset2=146)]
		public string LOW_EXT {
			get {
				return _LOW_EXT;
			}
			set {
				_LOW_EXT = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("HIGH", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HIGH", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=143, Offset2=286)]
		public string HIGH {
			get {
				return _HIGH;
			}
			set {
				_HIGH = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("HIGH_EXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HIGH_EXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=70, Length2=140, Offset=203, Offset2=406)]
		public string HIGH_EXT {
			get {
				return _HIGH_EXT;
			}
			set {
				_HIGH_EXT = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("LOWTXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="LOWTXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=273, Offset2=546)]
		public string LOWTXT {
			get {
				return _LOWTXT;
			}
			set {
				_LOWTXT = value;
			}
		}
        /// <summary>
        /// LOWTXT ends at 273 + 60 = 333, yet this INT starts at 336, the next multiple of four; in
        /// the Length2 layout 546 + 120 = 666 rounds up to 668, so from here Offset2 is no longer
        /// double Offset.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LOWTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="LOWTXT_LEN", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=336, Offset2=668)]
		public int LOWTXT_LEN {
			get {
				return _LOWTXT_LEN;
			}
			set {
				_LOWTXT_LEN = value;
			}
		}
        /// <summary>
        /// Follows straight after the four-byte INT: 336 + 4 = 340 and 668 + 4 = 672.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIGHTXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HIGHTXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=340, Offset2=672)]
		public string HIGHTXT {
			get {
				return _HIGHTXT;
			}
			set {
				_HIGHTXT = value;
			}
		}
        /// <summary>
        /// HIGHTXT ends at 340 + 60 = 400, already a multiple of four, so no gap appears before
        /// this field; the Length2 layout gives 672 + 120 = 792.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HIGHTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HIGHTXT_LEN", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=400, Offset2=792)]
		public int HIGHTXT_LEN {
			get {
				return _HIGHTXT_LEN;
			}
			set {
				_HIGHTXT_LEN = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("HRYTXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HRYTXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=404, Offset2=796)]
		public string HRYTXT {
			get {
				return _HRYTXT;
			}
			set {
				_HRYTXT = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("HRYTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HRYTXT_LEN", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=464, Offset2=916)]
		public int HRYTXT_LEN {
			get {
				return _HRYTXT_LEN;
			}
			set {
				_HRYTXT_LEN = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("VTXT", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="VTXT", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=60, Length2=120, Offset=468, Offset2=920)]
		public string VTXT {
			get {
				return _VTXT;
			}
			set {
				_VTXT = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("VTXT_LEN", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="VTXT_LEN", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_INT, Length=4, Length2=4, Offset=528, Offset2=1040)]
		public int VTXT_LEN {
			get {
				return _VTXT_LEN;
			}
			set {
				_VTXT_LEN = value;
			}
		}
        /// <summary>
        /// After VTXT_LEN at 528 + 4 = 532 the CHAR fields resume with no gaps: HELP_AVAIL at 532,
        /// MSG_NR at 533 and IOBJNM at 536.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("HELP_AVAIL", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="HELP_AVAIL", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=1, Length2=2, Offset=532, Offset2=1044)]
		public string HELP_AVAIL {
			get {
				return _HELP_AVAIL;
			}
			set {
				_HELP_AVAIL = value;
			}
		}
        [System.Xml.Serialization.XmlElementAttribute("MSG_NR", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="MSG_NR", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=3, Length2=6, Offset=533, Offset2=1046)]
		public string MSG_NR {
			get {
				return _MSG_NR;
			}
			set {
				_MSG_NR = value;
			}
		}
        /// <summary>
        /// IOBJNM ends at 536 + 30 = 566, which the structure Length of 568 rounds up to a multiple
        /// of four; in the Length2 layout 1052 + 60 = 1112 meets the total exactly.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("IOBJNM", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="IOBJNM", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=30, Length2=60, Offset=536, Offset2=1052)]
		public string IOBJNM {
			get {
				return _IOBJNM;
			}
			set {
				_IOBJNM = value;
			}
		}
	}
	
	/// <summary>
	/// Typed list of RRX_VAR rows over the SAPTable base; each member forwards to base.List and
	/// adds only the cast to or from RRX_VAR.
	/// </summary>
	[Serializable()]
	public class RRX_VARTable : SAP.Connector.SAPTable
	{		
		/// <summary>
		/// Reports RRX_VAR as the row type of this table.
		/// </summary>
		public override System.Type GetElementType()
		{
			return typeof(RRX_VAR);
		}
		
		/// <summary>
		/// Returns a fresh RRX_VAR with every field still null or zero.
		/// </summary>
		public override object CreateNewRow() 
		{
			return new RRX_VAR();
		}
		
		public RRX_VAR this[int index]
		{
			get
			{
				// The cast throws InvalidCastException if an element of another type was stored in
				// base.List.
				return (RRX_VAR) base.List[index];
			}
			set
			{
				base.List[index] = value;
			}
		}

		/// <summary>
		/// Returns the index that base.List.Add reports for the new row.
		/// </summary>
		public int Add(RRX_VAR value)
		{
			return base.List.Add(value);
		}

		public void Insert(int index, RRX_VAR value)
		{
			base.List.Insert(index, value);
		}

		public int IndexOf(RRX_VAR value)
		{
			return base.List.IndexOf(value);
		}

		public bool Contains(RRX_VAR value)
		{
			return base.List.Contains(value);
		}

		public void Remove(RRX_VAR value)
		{
			base.List.Remove(value);
		}

		/// <summary>
		/// Goes through ICollection.CopyTo, so the array needs room for every row from index onward
		/// or the copy throws.
		/// </summary>
		public void CopyTo(RRX_VAR[] array, int index)
		{
			((ICollection) base.List).CopyTo(array, index);
		}

	}

	/// <summary>
	/// Single-field row of 255 characters in the Length layout and 510 in the Length2 layout, used
	/// by W3HTMLTable.
	/// </summary>
	[Serializable()]
    [RfcStructure(AbapName="W3HTML", Length=255, Length2=510)]
    public class W3HTML
	: SAP.Connector.SAPStructure
	{
		private string _LINE;
		
        /// <summary>
        /// LINE fills the whole structure, starting at offset 0 in both layouts with lengths equal
        /// to the structure's totals.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("LINE", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[SAP.Connector.RfcField(AbapName="LINE", RfcType= SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=255, Length2=510, Offset=0, Offset2=0)]
		public string LINE {
			get {
				return _LINE;
			}
			set {
				_LINE = value;
			}
		}
	}
	
	/// <summary>
	/// Typed list of W3HTML rows, built the same way as RRX_VARTable: each member forwards to
	/// base.List with a cast to or from W3HTML.
	/// </summary>
	[Serializable()]
	public class W3HTMLTable : SAP.Connector.SAPTable
	{		
		public override System.Type GetElementType()
		{
			return typeof(W3HTML);
		}
		
		/// <summary>
		/// Returns an empty W3HTML whose LINE is null until set.
		/// </summary>
		public override object CreateNewRow() 
		{
			return new W3HTML();
		}
		
		public W3HTML this[int index]
		{
			get
			{
				// Throws InvalidCastException if a non-W3HTML object sits at this index.
				return (W3HTML) base.List[index];
			}
			set
			{
				base.List[index] = value;
			}
		}

		public int Add(W3HTML value)
		{
			return base.List.Add(value);
		}

		public void Insert(int index, W3HTML value)
		{
			base.List.Insert(index, value);
		}

		public int IndexOf(W3HTML value)
		{
			return base.List.IndexOf(value);
		}

		public bool Contains(W3HTML value)
		{
			return base.List.Contains(value);
		}

		public void Remove(W3HTML value)
		{
			base.List.Remove(value);
		}

		/// <summary>
		/// Copies the rows through ICollection.CopyTo, which throws when the array is too short
		/// from index onward.
		/// </summary>
		public void CopyTo(W3HTML[] array, int index)
		{
			((ICollection) base.List).CopyTo(array, index);
		}
	}
}
