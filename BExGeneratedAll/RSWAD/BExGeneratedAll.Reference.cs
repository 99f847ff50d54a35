/*
 * Exposes nine remote function modules of a SAP backend as typed C# methods on a SAPClient
 * subclass. The same signatures also carry SOAP document-style XML serialization attributes. Every
 * method takes one path: it packs its IN and INOUT arguments, in declaration order, into an object
 * array, passes that array and the function name to the inherited SAPInvoke, then copies the
 * returned object array back by position into its out and ref parameters. In each results array
 * the OUT scalars come first, in declaration order, then the INOUT tables, so every index depends
 * on the method's own parameter list. The class keeps no instance state of its own; the connection
 * comes from whichever base constructor the caller picks before calling any method.
 */
namespace dramevel.bi.et.Communication.RSWAD {
	using SAP.Connector;
	using System.Xml.Serialization;
	using System.Xml;
	using System.Xml.Schema;
	using System.Web.Services;
	using System.ComponentModel;


	/// <summary>
	/// The WebServiceBinding attribute names one binding in the same RFC functions namespace that
	/// every SoapDocumentMethod attribute below uses for its request and response elements.
	/// Deriving from SAPClient supplies SAPInvoke and the connection handling that all nine methods
	/// rely on. Each method is virtual, so a subclass can override any single call, for example
	/// with a stub that fills the out and ref parameters without reaching a server.
	/// </summary>
	[System.Serializable]
	[System.Web.Services.WebServiceBindingAttribute(Name = "dummy.Binding", Namespace = "urn:sap-com:document:sap:rfc:functions")]
	public class BExGeneratedRSWAD : SAPClient
	{
		/// <summary>
		/// Nine public string constants follow, each equal to its own identifier, so code outside
		/// this class can compare against a named constant instead of a literal. None of the
		/// methods below reads them. Each value repeats its name as a separate token, so changing
		/// one without the other makes them differ.
		/// </summary>
		public const string MISSING_F4DOMAIN = "MISSING_F4DOMAIN";

		public const string AUTHENTICATION_ERROR = "AUTHENTICATION_ERROR";

		public const string DB_ERROR = "DB_ERROR";

		public const string DEPLOYMENT_ERROR = "DEPLOYMENT_ERROR";

		public const string NOT_SUPPORTED_ACTION = "NOT_SUPPORTED_ACTION";

		public const string PORTAL_CONFIGURATION_ERROR = "PORTAL_CONFIGURATION_ERROR";

		public const string TARGET_SYSTEM_ERROR = "TARGET_SYSTEM_ERROR";

		public const string TEMPLATE_FORMAT_ERROR = "TEMPLATE_FORMAT_ERROR";

		public const string TEMPLATE_INTEGRITY_ERROR = "TEMPLATE_INTEGRITY_ERROR";

		/// <summary>
		/// Adds nothing to the SAPClient parameterless constructor, so any connection setup is
		/// whatever that base constructor does.
		/// </summary>
		public BExGeneratedRSWAD()
		{
		}
		
		/// <summary>
		/// Hands the connection string to SAPClient unchanged. This class neither parses nor checks
		/// it, so any validation of the string is left to the base class.
		/// </summary>
		public BExGeneratedRSWAD(string connectionString) : base(connectionString)
		{
		}
		
		/// <summary>
		/// Hands the IContainer to SAPClient unchanged; this class adds no handling of its own for
		/// the container.
		/// </summary>
		public BExGeneratedRSWAD(System.ComponentModel.IContainer container) : base(container)
		{
		}
		
		/// <summary>
		/// RSBEX_TEXTS_GET sends three tables and receives them back, possibly as new instances,
		/// along with five scalars. The RfcParameter attributes give each argument's ABAP name,
		/// direction, type and lengths. For every CHAR parameter here, Length2 is twice Length (1
		/// and 2), and the INT parameter carries 4 and 4. C_T_R3TEXT and C_T_R3TEXTRESOURCE are
		/// Optional=false, while E_T_MESSAGE is optional. XmlArrayItem "item" makes each table row
		/// serialize as an item element inside an element named after the table.
		/// </summary>
		[RfcMethod(AbapName="RSBEX_TEXTS_GET")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSBEX_TEXTS_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSBEX_TEXTS_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSBEX_TEXTS_GET.Response")]
		public virtual void RSBEX_TEXTS_GET([System.Xml.Serialization.XmlElementAttribute("E_AUTH_BEX_NO_CHANGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_AUTH_BEX_NO_CHANGE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_AUTH_BEX_NO_CHANGE, [System.Xml.Serialization.XmlElementAttribute("E_AUTH_BEX_NO_DELETE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_AUTH_BEX_NO_DELETE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_AUTH_BEX_NO_DELETE, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_STRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_STRING", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_STRING, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("C_T_R3TEXT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="C_T_R3TEXT", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZW_X_TEXTTable C_T_R3TEXT, [System.Xml.Serialization.XmlArrayAttribute("C_T_R3TEXTRESOURCE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="C_T_R3TEXTRESOURCE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZW_X_TEXTRESOURCETable C_T_R3TEXTRESOURCE, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// Only the three ref tables go into the request array, in declaration order. The five
			// out scalars have no value before the call and are not sent. Rows already in a table
			// the caller passes are sent as they are, because nothing here clears them first.
			object[] results = this.SAPInvoke("RSBEX_TEXTS_GET", new object[] {
										C_T_R3TEXT,
										C_T_R3TEXTRESOURCE,
										E_T_MESSAGE});
			// The results are read strictly by position: indices 0 to 4 are the out scalars in
			// declaration order, and 5 to 7 are the tables. Reordering the parameter list without
			// moving these indices makes a cast read another parameter, or throw
			// InvalidCastException. If SAPInvoke throws, none of these assignments run, and the
			// caller's tables stay as they were passed.
			E_AUTH_BEX_NO_CHANGE = ((string)(results[0]));
			E_AUTH_BEX_NO_DELETE = ((string)(results[1]));
			E_MAX_MESSAGE_TYPE = ((string)(results[2]));
			E_STRING = ((string)(results[3]));
			// The (int) unbox throws NullReferenceException if results[4] is null, and
			// InvalidCastException if it holds any other boxed type. E_SUBRC therefore never
			// quietly becomes zero. The string casts above, by contrast, pass a null element
			// through as null.
			E_SUBRC = ((int)(results[4]));
			// Each ref table is replaced by the object SAPInvoke returned at its index. The
			// caller's variable can therefore point to a different instance afterwards, and any
			// other reference to the table that was passed in does not see the returned rows.
			C_T_R3TEXT = ((RSZW_X_TEXTTable)(results[5]));
			C_T_R3TEXTRESOURCE = ((RSZW_X_TEXTRESOURCETable)(results[6]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[7]));
		}
		
		/// <summary>
		/// RSBEX_TEXTS_SET takes the same three table types as RSBEX_TEXTS_GET, so tables returned
		/// by that call can be passed straight in here. It adds one optional IN string, I_STRING.
		/// It returns three scalars instead of five, because it has no E_AUTH_BEX_NO_CHANGE or
		/// E_AUTH_BEX_NO_DELETE outputs.
		/// </summary>
		[RfcMethod(AbapName="RSBEX_TEXTS_SET")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSBEX_TEXTS_SET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSBEX_TEXTS_SET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSBEX_TEXTS_SET.Response")]
		public virtual void RSBEX_TEXTS_SET([System.Xml.Serialization.XmlElementAttribute("I_STRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_STRING", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_STRING, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_STRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_STRING", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_STRING, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("C_T_R3TEXT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="C_T_R3TEXT", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZW_X_TEXTTable C_T_R3TEXT, [System.Xml.Serialization.XmlArrayAttribute("C_T_R3TEXTRESOURCE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="C_T_R3TEXTRESOURCE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZW_X_TEXTRESOURCETable C_T_R3TEXTRESOURCE, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// I_STRING comes first in the request array because IN scalars precede INOUT tables in
			// declaration order. The array therefore holds four entries: one string, then the
			// three tables.
			object[] results = this.SAPInvoke("RSBEX_TEXTS_SET", new object[] {
										I_STRING,
										C_T_R3TEXT,
										C_T_R3TEXTRESOURCE,
										E_T_MESSAGE});
			// Here the out scalars take indices 0 to 2, so the tables start at 3. That is two
			// lower than in RSBEX_TEXTS_GET, where they start at 5. Index code copied between the
			// two methods has to be shifted, or the casts read the wrong slots.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_STRING = ((string)(results[1]));
			E_SUBRC = ((int)(results[2]));
			// As in the get call, the table variables are overwritten with the returned objects.
			// After a successful call, C_T_R3TEXT and C_T_R3TEXTRESOURCE hold what the server sent
			// back, not necessarily the instances passed in.
			C_T_R3TEXT = ((RSZW_X_TEXTTable)(results[3]));
			C_T_R3TEXTRESOURCE = ((RSZW_X_TEXTRESOURCETable)(results[4]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[5]));
		}

		/// <summary>
		/// RSWAD_MIME_DOWNLOAD has three optional IN scalars: I_CHECK_AUTHORITY is a one-character
		/// CHAR (Length 1, Length2 2), and I_FE_ROOT and I_MIME_ROOT are STRINGs with no length.
		/// All three of its tables are declared INOUT, so E_T_DATA and E_T_MIME are sent as well as
		/// received despite their prefix. Both of those are Optional=false; E_T_MESSAGE is the only
		/// optional table here.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_MIME_DOWNLOAD")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_MIME_DOWNLOAD", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_MIME_DOWNLOAD", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_MIME_DOWNLOAD.Response")]
		public virtual void RSWAD_MIME_DOWNLOAD([System.Xml.Serialization.XmlElementAttribute("I_CHECK_AUTHORITY", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_CHECK_AUTHORITY", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_CHECK_AUTHORITY, [System.Xml.Serialization.XmlElementAttribute("I_FE_ROOT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_FE_ROOT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_FE_ROOT, [System.Xml.Serialization.XmlElementAttribute("I_MIME_ROOT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_MIME_ROOT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_MIME_ROOT, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_T_DATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_DATA", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZW_T_BLOBDATA E_T_DATA, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [System.Xml.Serialization.XmlArrayAttribute("E_T_MIME", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MIME", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref RSZWMD_TX_MIME E_T_MIME) {
			// The request array holds six entries: the three IN scalars, then E_T_DATA,
			// E_T_MESSAGE and E_T_MIME in declaration order.
			object[] results = this.SAPInvoke("RSWAD_MIME_DOWNLOAD", new object[] {
										I_CHECK_AUTHORITY,
										I_FE_ROOT,
										I_MIME_ROOT,
										E_T_DATA,
										E_T_MESSAGE,
										E_T_MIME});
			// Only two out scalars come back, at indices 0 and 1, so the three tables follow at 2,
			// 3 and 4. Five results entries are read in total.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_SUBRC = ((int)(results[1]));
			// E_T_DATA is cast to RSZW_T_BLOBDATA and E_T_MIME to RSZWMD_TX_MIME. If the returned
			// objects at 2 and 4 swapped places, the mismatch would throw InvalidCastException
			// rather than pass silently, because the two table types differ.
			E_T_DATA = ((RSZW_T_BLOBDATA)(results[2]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[3]));
			E_T_MIME = ((RSZWMD_TX_MIME)(results[4]));
		}

		/// <summary>
		/// RSWAD_PF_WEBPUBGETVH requires three STRING inputs: I_CONTEXTXML, I_OBJECTXML and
		/// I_PARAMXPATH. I_PARAMMETADATA is an optional STRUCTURE of type RSZWMD_X_ITEMPARAM.
		/// I_REQUEST and I_TMPLID are optional CHARs of Length 1 and 30. Four INOUT tables follow.
		/// This is the only method in the class where E_T_MESSAGE is Optional=false; every other
		/// method marks it optional.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_PF_WEBPUBGETVH")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_PF_WEBPUBGETVH", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_PF_WEBPUBGETVH", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_PF_WEBPUBGETVH.Response")]
		public virtual void RSWAD_PF_WEBPUBGETVH([System.Xml.Serialization.XmlElementAttribute("I_CONTEXTXML", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_CONTEXTXML", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_CONTEXTXML, [System.Xml.Serialization.XmlElementAttribute("I_OBJECTXML", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_OBJECTXML", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_OBJECTXML, [System.Xml.Serialization.XmlElementAttribute("I_PARAMMETADATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_PARAMMETADATA", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true)] RSZWMD_X_ITEMPARAM I_PARAMMETADATA, [System.Xml.Serialization.XmlElementAttribute("I_PARAMXPATH", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_PARAMXPATH", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_PARAMXPATH, [System.Xml.Serialization.XmlElementAttribute("I_REQUEST", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_REQUEST", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_REQUEST, [System.Xml.Serialization.XmlElementAttribute("I_TMPLID", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TMPLID", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_TMPLID, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_MESSAGES", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MESSAGES", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_MESSAGES, [System.Xml.Serialization.XmlElementAttribute("E_RESULT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_RESULT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_RESULT, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_T_CHAVT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_CHAVT", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSWEBPUB_T_ATR_F4 E_T_CHAVT, [System.Xml.Serialization.XmlArrayAttribute("E_T_HTML", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_HTML", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RRXW3THTML E_T_HTML, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=false)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [System.Xml.Serialization.XmlArrayAttribute("I_T_PARAMS", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_T_PARAMS", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSWEBPUB_T_PARAMETER I_T_PARAMS) {
			// The request array holds ten entries: six IN values, then four tables.
			// I_PARAMMETADATA is a structure passed by value as IN, not a table. Nothing in the
			// results is copied back into it, so the caller's structure is never updated by this
			// call.
			object[] results = this.SAPInvoke("RSWAD_PF_WEBPUBGETVH", new object[] {
										I_CONTEXTXML,
										I_OBJECTXML,
										I_PARAMMETADATA,
										I_PARAMXPATH,
										I_REQUEST,
										I_TMPLID,
										E_T_CHAVT,
										E_T_HTML,
										E_T_MESSAGE,
										I_T_PARAMS});
			// Four scalars come back at 0 to 3 in declaration order. E_MAX_MESSAGE_TYPE,
			// E_MESSAGES and E_RESULT are all strings, so a swap among their indices would raise
			// no error and would only mislabel values.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_MESSAGES = ((string)(results[1]));
			E_RESULT = ((string)(results[2]));
			E_SUBRC = ((int)(results[3]));
			// E_T_HTML is cast to RRXW3THTML, the same type RSWAD_STATIC_METADATA_IO uses for
			// E_T_SMIME_DATA.
			E_T_CHAVT = ((RSWEBPUB_T_ATR_F4)(results[4]));
			E_T_HTML = ((RRXW3THTML)(results[5]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[6]));
			// I_T_PARAMS is INOUT despite its prefix, and it is overwritten from results[7] like
			// the other tables. A caller reusing one parameter table across calls therefore
			// carries forward whatever the previous call returned.
			I_T_PARAMS = ((RSWEBPUB_T_PARAMETER)(results[7]));
		}

		/// <summary>
		/// RSWAD_STATIC_METADATA_IO has the largest signature in the class: six IN scalars, eight
		/// OUT scalars and nine INOUT tables, all marked Optional=true. I_FEDIR_ROOT is a CHAR of
		/// Length 4096 (Length2 8192), the longest fixed-length field in the class. I_MDDATA and
		/// E_MDDATA are XSTRINGs mapped to byte[] rather than string.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_STATIC_METADATA_IO")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_STATIC_METADATA_IO", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_STATIC_METADATA_IO", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_STATIC_METADATA_IO.Response")]
		public virtual void RSWAD_STATIC_METADATA_IO([System.Xml.Serialization.XmlElementAttribute("I_FEDIR_ROOT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_FEDIR_ROOT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=4096, Length2=8192)] string I_FEDIR_ROOT, [System.Xml.Serialization.XmlElementAttribute("I_LANGPREF", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_LANGPREF", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=2, Length2=4)] string I_LANGPREF, [System.Xml.Serialization.XmlElementAttribute("I_MDDATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_MDDATA", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_XSTRING, Optional=true)] byte[] I_MDDATA, [System.Xml.Serialization.XmlElementAttribute("I_REQUESTSTRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_REQUESTSTRING", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_REQUESTSTRING, [System.Xml.Serialization.XmlElementAttribute("I_TIMESTAMP", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TIMESTAMP", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_TIMESTAMP, [System.Xml.Serialization.XmlElementAttribute("I_VERSION", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_VERSION", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_VERSION, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_MDDATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MDDATA", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_XSTRING, Optional=true)] out byte[] E_MDDATA, [System.Xml.Serialization.XmlElementAttribute("E_MDDATALEN", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MDDATALEN", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_MDDATALEN, [System.Xml.Serialization.XmlElementAttribute("E_MDSTRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MDSTRING", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_MDSTRING, [System.Xml.Serialization.XmlElementAttribute("E_MDTEXT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MDTEXT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_MDTEXT, [System.Xml.Serialization.XmlElementAttribute("E_MDXML", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MDXML", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_MDXML, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlElementAttribute("E_TIMESTAMP", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_TIMESTAMP", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_TIMESTAMP, [System.Xml.Serialization.XmlArrayAttribute("C_T_MDDATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="C_T_MDDATA", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref TBL4096Table C_T_MDDATA, [System.Xml.Serialization.XmlArrayAttribute("E_T_FIXVAL", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_FIXVAL", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RRXW1_FIXVALTable E_T_FIXVAL, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [System.Xml.Serialization.XmlArrayAttribute("E_T_MIME", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MIME", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZWMD_TX_MIME E_T_MIME, [System.Xml.Serialization.XmlArrayAttribute("E_T_RETURN", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_RETURN", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BAPIRET2Table E_T_RETURN, [System.Xml.Serialization.XmlArrayAttribute("E_T_SMIME_DATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_SMIME_DATA", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RRXW3THTML E_T_SMIME_DATA, [System.Xml.Serialization.XmlArrayAttribute("E_T_SMIME_ENTRIES", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_SMIME_ENTRIES", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZWMD_TX_MIME E_T_SMIME_ENTRIES, [System.Xml.Serialization.XmlArrayAttribute("E_T_XMIME_DATA", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_XMIME_DATA", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZW_T_BLOBDATA E_T_XMIME_DATA, [System.Xml.Serialization.XmlArrayAttribute("E_T_XMIME_ENTRIES", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_XMIME_ENTRIES", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref RSZWMD_TX_MIME E_T_XMIME_ENTRIES) {
			// The request array holds fifteen entries: six IN scalars, then nine tables. E_T_MIME,
			// E_T_SMIME_ENTRIES and E_T_XMIME_ENTRIES all share the type RSZWMD_TX_MIME. Swapping
			// two of them in this array or in the results compiles and casts without error, but
			// hands rows to the wrong parameter.
			object[] results = this.SAPInvoke("RSWAD_STATIC_METADATA_IO", new object[] {
										I_FEDIR_ROOT,
										I_LANGPREF,
										I_MDDATA,
										I_REQUESTSTRING,
										I_TIMESTAMP,
										I_VERSION,
										C_T_MDDATA,
										E_T_FIXVAL,
										E_T_MESSAGE,
										E_T_MIME,
										E_T_RETURN,
										E_T_SMIME_DATA,
										E_T_SMIME_ENTRIES,
										E_T_XMIME_DATA,
										E_T_XMIME_ENTRIES});
			// Eight out scalars occupy indices 0 to 7, so the first table is at 8 and the last at
			// 16. The results array must hold seventeen entries, or the later reads throw
			// IndexOutOfRangeException.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			// E_MDDATA receives the byte array exactly as SAPInvoke returned it, and a null
			// element reaches the caller as null. E_MDDATALEN is unboxed separately from index 2,
			// and nothing in this method compares it with E_MDDATA's length.
			E_MDDATA = ((byte[])(results[1]));
			E_MDDATALEN = ((int)(results[2]));
			E_MDSTRING = ((string)(results[3]));
			E_MDTEXT = ((string)(results[4]));
			E_MDXML = ((string)(results[5]));
			E_SUBRC = ((int)(results[6]));
			E_TIMESTAMP = ((string)(results[7]));
			// C_T_MDDATA, typed TBL4096Table, sits at position 6 in the request but is read back
			// from position 8 in the results. The request has six IN scalars before it, while the
			// results have eight OUT scalars before it.
			C_T_MDDATA = ((TBL4096Table)(results[8]));
			E_T_FIXVAL = ((RRXW1_FIXVALTable)(results[9]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[10]));
			E_T_MIME = ((RSZWMD_TX_MIME)(results[11]));
			// E_T_RETURN is cast to BAPIRET2Table, a different type from E_T_MESSAGE at index 10.
			// A misordering between those two fails at the cast rather than silently.
			E_T_RETURN = ((BAPIRET2Table)(results[12]));
			E_T_SMIME_DATA = ((RRXW3THTML)(results[13]));
			E_T_SMIME_ENTRIES = ((RSZWMD_TX_MIME)(results[14]));
			E_T_XMIME_DATA = ((RSZW_T_BLOBDATA)(results[15]));
			E_T_XMIME_ENTRIES = ((RSZWMD_TX_MIME)(results[16]));
		}

		/// <summary>
		/// RSWAD_TRANSFORM_DATA_GET takes three optional IN scalars and one table; I_TRANSFORMTYPE
		/// is a CHAR of Length 3 (Length2 6). Its output comes as ten separate STRING outs, E_DATA0
		/// to E_DATA9, plus E_PATTERN and the shared message outputs, rather than as a table.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_TRANSFORM_DATA_GET")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_TRANSFORM_DATA_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_TRANSFORM_DATA_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_TRANSFORM_DATA_GET.Response")]
		public virtual void RSWAD_TRANSFORM_DATA_GET([System.Xml.Serialization.XmlElementAttribute("I_COMPLETED", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_COMPLETED", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_COMPLETED, [System.Xml.Serialization.XmlElementAttribute("I_TRANSFORMNAME", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TRANSFORMNAME", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_TRANSFORMNAME, [System.Xml.Serialization.XmlElementAttribute("I_TRANSFORMTYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TRANSFORMTYPE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=3, Length2=6)] string I_TRANSFORMTYPE, [System.Xml.Serialization.XmlElementAttribute("E_DATA0", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA0", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA0, [System.Xml.Serialization.XmlElementAttribute("E_DATA1", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA1", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA1, [System.Xml.Serialization.XmlElementAttribute("E_DATA2", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA2", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA2, [System.Xml.Serialization.XmlElementAttribute("E_DATA3", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA3", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA3, [System.Xml.Serialization.XmlElementAttribute("E_DATA4", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA4", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA4, [System.Xml.Serialization.XmlElementAttribute("E_DATA5", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA5", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA5, [System.Xml.Serialization.XmlElementAttribute("E_DATA6", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA6", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA6, [System.Xml.Serialization.XmlElementAttribute("E_DATA7", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA7", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA7, [System.Xml.Serialization.XmlElementAttribute("E_DATA8", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA8", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA8, [System.Xml.Serialization.XmlElementAttribute("E_DATA9", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_DATA9", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_DATA9, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_PATTERN", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_PATTERN", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_PATTERN, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// The request array holds four entries: I_COMPLETED, I_TRANSFORMNAME and
			// I_TRANSFORMTYPE, then E_T_MESSAGE.
			object[] results = this.SAPInvoke("RSWAD_TRANSFORM_DATA_GET", new object[] {
										I_COMPLETED,
										I_TRANSFORMNAME,
										I_TRANSFORMTYPE,
										E_T_MESSAGE});
			// Each E_DATAn string is read from the index equal to its digit, so the block is easy
			// to check. For example, E_DATA7 comes from results[7] and E_DATA9 from results[9].
			E_DATA0 = ((string)(results[0]));
			E_DATA1 = ((string)(results[1]));
			E_DATA2 = ((string)(results[2]));
			E_DATA3 = ((string)(results[3]));
			E_DATA4 = ((string)(results[4]));
			E_DATA5 = ((string)(results[5]));
			E_DATA6 = ((string)(results[6]));
			E_DATA7 = ((string)(results[7]));
			E_DATA8 = ((string)(results[8]));
			E_DATA9 = ((string)(results[9]));
			// After the ten data strings, E_MAX_MESSAGE_TYPE is at 10, E_PATTERN at 11 and E_SUBRC
			// at 12, following declaration order. The only table lands at 13, so fourteen results
			// entries are read.
			E_MAX_MESSAGE_TYPE = ((string)(results[10]));
			E_PATTERN = ((string)(results[11]));
			// If this unbox throws, E_T_MESSAGE is never reassigned, because its line comes after.
			// The caller's message table then stays as it was passed.
			E_SUBRC = ((int)(results[12]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[13]));
		}

		/// <summary>
		/// RSWAD_WEBPUB_CALL_SERVICE requires I_ACTION (CHAR 30) and four STRING inputs:
		/// I_CONTEXTDESCRIPTION, I_CONTEXTFRAGMENT, I_NODEFRAGMENT and I_TEMPLATE. Only I_TMPLID is
		/// optional. It returns E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT and E_SUBRC plus the
		/// message table, the same scalar outs as RSWAD_PF_WEBPUBGETVH but without that method's
		/// extra tables.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_WEBPUB_CALL_SERVICE")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_WEBPUB_CALL_SERVICE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_WEBPUB_CALL_SERVICE", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_WEBPUB_CALL_SERVICE.Response")]
		public virtual void RSWAD_WEBPUB_CALL_SERVICE([System.Xml.Serialization.XmlElementAttribute("I_ACTION", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_ACTION", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)] string I_ACTION, [System.Xml.Serialization.XmlElementAttribute("I_CONTEXTDESCRIPTION", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_CONTEXTDESCRIPTION", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_CONTEXTDESCRIPTION, [System.Xml.Serialization.XmlElementAttribute("I_CONTEXTFRAGMENT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_CONTEXTFRAGMENT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_CONTEXTFRAGMENT, [System.Xml.Serialization.XmlElementAttribute("I_NODEFRAGMENT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_NODEFRAGMENT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_NODEFRAGMENT, [System.Xml.Serialization.XmlElementAttribute("I_TEMPLATE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TEMPLATE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_TEMPLATE, [System.Xml.Serialization.XmlElementAttribute("I_TMPLID", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TMPLID", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_TMPLID, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_MESSAGES", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MESSAGES", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_MESSAGES, [System.Xml.Serialization.XmlElementAttribute("E_RESULT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_RESULT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_RESULT, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// The request array holds seven entries: six IN values in declaration order, then
			// E_T_MESSAGE. The four required string inputs are adjacent and all typed string, so
			// transposing two of them compiles and raises no error in this method.
			object[] results = this.SAPInvoke("RSWAD_WEBPUB_CALL_SERVICE", new object[] {
										I_ACTION,
										I_CONTEXTDESCRIPTION,
										I_CONTEXTFRAGMENT,
										I_NODEFRAGMENT,
										I_TEMPLATE,
										I_TMPLID,
										E_T_MESSAGE});
			// The outs are read at 0 to 3 in declaration order, and the table at 4. As in
			// RSWAD_PF_WEBPUBGETVH, E_MESSAGES and E_RESULT are both strings, so swapping their
			// indices would not fail at run time.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_MESSAGES = ((string)(results[1]));
			E_RESULT = ((string)(results[2]));
			E_SUBRC = ((int)(results[3]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[4]));
		}

		/// <summary>
		/// In RSWAD_TEMPLATE_SERVICES, I_TMPLID is Optional=false, unlike the two web-publishing
		/// calls above, where it is optional. I_ACTION and I_INPUT are also required.
		/// I_EXTENDED_CHECK and I_NO_TEXT_SUBST are optional one-character CHARs (Length 1, Length2
		/// 2). It returns E_RESULT and E_URL alongside E_MAX_MESSAGE_TYPE, E_SUBRC and the message
		/// table.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_TEMPLATE_SERVICES")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_TEMPLATE_SERVICES", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_TEMPLATE_SERVICES", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_TEMPLATE_SERVICES.Response")]
		public virtual void RSWAD_TEMPLATE_SERVICES([System.Xml.Serialization.XmlElementAttribute("I_ACTION", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_ACTION", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)] string I_ACTION, [System.Xml.Serialization.XmlElementAttribute("I_EXTENDED_CHECK", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_EXTENDED_CHECK", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_EXTENDED_CHECK, [System.Xml.Serialization.XmlElementAttribute("I_INPUT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_INPUT", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=false)] string I_INPUT, [System.Xml.Serialization.XmlElementAttribute("I_NO_TEXT_SUBST", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_NO_TEXT_SUBST", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] string I_NO_TEXT_SUBST, [System.Xml.Serialization.XmlElementAttribute("I_TMPLID", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TMPLID", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)] string I_TMPLID, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_RESULT", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_RESULT", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_RESULT, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlElementAttribute("E_URL", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_URL", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_URL, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// The request array holds six entries: I_ACTION, I_EXTENDED_CHECK, I_INPUT,
			// I_NO_TEXT_SUBST and I_TMPLID, then E_T_MESSAGE.
			object[] results = this.SAPInvoke("RSWAD_TEMPLATE_SERVICES", new object[] {
										I_ACTION,
										I_EXTENDED_CHECK,
										I_INPUT,
										I_NO_TEXT_SUBST,
										I_TMPLID,
										E_T_MESSAGE});
			// E_RESULT at 1 and E_URL at 3 are separated by E_SUBRC at 2, because the results
			// follow declaration order and E_SUBRC is declared between them. The only table comes
			// last, at 4.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_RESULT = ((string)(results[1]));
			E_SUBRC = ((int)(results[2]));
			E_URL = ((string)(results[3]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[4]));
		}
			
		/// <summary>
		/// In RSWAD_URL_GET, I_ACTION is the only required input. The other five IN values are
		/// optional: I_OBJTYPE, I_SERVICE_35, I_SUFFIX_35 and I_TECHNAME are CHARs of Length 30
		/// (Length2 60), and I_ADDITIONAL_QUERY_STRING is an unbounded STRING. It returns E_URL
		/// with E_MAX_MESSAGE_TYPE, E_SUBRC and the message table.
		/// </summary>
		[RfcMethod(AbapName="RSWAD_URL_GET")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSWAD_URL_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSWAD_URL_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSWAD_URL_GET.Response")]
		public virtual void RSWAD_URL_GET([System.Xml.Serialization.XmlElementAttribute("I_ACTION", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_ACTION", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Length=30, Length2=60)] string I_ACTION, [System.Xml.Serialization.XmlElementAttribute("I_ADDITIONAL_QUERY_STRING", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_ADDITIONAL_QUERY_STRING", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] string I_ADDITIONAL_QUERY_STRING, [System.Xml.Serialization.XmlElementAttribute("I_OBJTYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_OBJTYPE", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_OBJTYPE, [System.Xml.Serialization.XmlElementAttribute("I_SERVICE_35", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_SERVICE_35", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_SERVICE_35, [System.Xml.Serialization.XmlElementAttribute("I_SUFFIX_35", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_SUFFIX_35", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_SUFFIX_35, [System.Xml.Serialization.XmlElementAttribute("I_TECHNAME", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="I_TECHNAME", Direction=RFCINOUT.IN, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=30, Length2=60)] string I_TECHNAME, [System.Xml.Serialization.XmlElementAttribute("E_MAX_MESSAGE_TYPE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_MAX_MESSAGE_TYPE", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, [System.Xml.Serialization.XmlElementAttribute("E_SUBRC", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_SUBRC", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, [System.Xml.Serialization.XmlElementAttribute("E_URL", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_URL", Direction=RFCINOUT.OUT, RfcType=RFCTYPE.RFCTYPE_STRING, Optional=true)] out string E_URL, [System.Xml.Serialization.XmlArrayAttribute("E_T_MESSAGE", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)] [RfcParameter(AbapName="E_T_MESSAGE", Direction=RFCINOUT.INOUT, RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
			// The request array holds seven entries: the six IN values in declaration order, then
			// E_T_MESSAGE, which is the only value sent that can come back changed.
			object[] results = this.SAPInvoke("RSWAD_URL_GET", new object[] {
										I_ACTION,
										I_ADDITIONAL_QUERY_STRING,
										I_OBJTYPE,
										I_SERVICE_35,
										I_SUFFIX_35,
										I_TECHNAME,
										E_T_MESSAGE});
			// Here E_SUBRC is at 1 and E_URL at 2, whereas RSWAD_TEMPLATE_SERVICES reads E_URL
			// from 3. Each method's indices come only from its own declaration order, never from a
			// shared layout.
			E_MAX_MESSAGE_TYPE = ((string)(results[0]));
			E_SUBRC = ((int)(results[1]));
			// E_URL is a string cast, so a null element from SAPInvoke reaches the caller as null.
			// E_T_MESSAGE, read last from index 3, means four results entries in total.
			E_URL = ((string)(results[2]));
			E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[3]));
		}
	}
}
