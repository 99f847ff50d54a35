/*
 * Wraps remote function calls as typed C# methods on a client derived from SAPClient, and each
 * method sends its call through the inherited SAPInvoke with the remote function's name and an
 * argument array. Scalar inputs and the table parameters that are both sent and returned go into
 * that array in declaration order, and plain out parameters are left out of it. The returned
 * object array is then unpacked by position into the out and ref parameters, again in declaration
 * order. The class keeps no state of its own, so the connection comes from whichever base
 * constructor was used: none, a connection string, or a component container.
 */
namespace dramevel.bi.et.Communication.RZX0 {
	using System.Xml.Serialization;
	using System;
	using System.Web.Services.Protocols;
	using System.Web.Services;
	using SAP.Connector;
	using System.ComponentModel;

	
	/// <remarks/>
	[System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]
	[System.SerializableAttribute()]
	public partial class BExGeneratedRZX0 : SAP.Connector.SAPClient {
		
		/// <remarks/>
		public BExGeneratedRZX0() {
		}
		
		/// <remarks/>
		public BExGeneratedRZX0(string connectionString) : 
				base(connectionString) {
		}
		
		/// <remarks/>
		public BExGeneratedRZX0(System.ComponentModel.IContainer container) : 
				base(container) {
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_ATTRIBUTES_GET")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_ATTRIBUTES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_ATTRIBUTES_GET", ResponseElementName="RSZ_X_ATTRIBUTES_GET.Response")]
		public virtual void RSZ_X_ATTRIBUTES_GET([RfcParameterAttribute(AbapName="I_CHABASNM",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=false)] [XmlElementAttribute("I_--5fCHABASNM", Namespace="", IsNullable=false)] string I_CHABASNM, [RfcParameterAttribute(AbapName="I_INFOCUBE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fINFOCUBE", Namespace="", IsNullable=false)] string I_INFOCUBE, [RfcParameterAttribute(AbapName="I_SKIP_AUTHORITY",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fSKIP_--5fAUTHORITY", Namespace="", IsNullable=false)] string I_SKIP_AUTHORITY, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC, [RfcParameterAttribute(AbapName="E_T_ATTRIBUTES",RfcType=RFCTYPE.RFCTYPE_TABLE,Direction=RFCINOUT.RFCINOUT_INOUT,Optional=false)] [XmlArrayAttribute("E_--5fT_--5fATTRIBUTES", Namespace="", IsNullable=false)] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ATTRIBUTESTable E_T_ATTRIBUTES) {
			// Only the three scalar inputs and the table are sent, and E_SUBRC has no slot because
			// it is output-only. The table goes in as the fourth element because its direction is
			// INOUT, so the caller's current table object is what gets sent.
			System.Object[] results = this.SAPInvoke("RSZ_X_ATTRIBUTES_GET", new object[] {
						I_CHABASNM,
						I_INFOCUBE,
						I_SKIP_AUTHORITY,
						E_T_ATTRIBUTES});
			// The results array follows the order of the non-input parameters, not the order of
			// the input array, so E_SUBRC is at 0 and the table is at 1. The unboxing cast throws
			// if this slot holds null or a non-int value, and E_T_ATTRIBUTES is then left as the
			// caller passed it.
			E_SUBRC = ((int)(results[0]));
			// The caller's variable is set to whatever object came back in slot 1, so do not
			// assume it is the same object that was passed in.
			E_T_ATTRIBUTES = ((RSZ_X_ATTRIBUTESTable)(results[1]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_BDN_LAUNCH")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_BDN_LAUNCH", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_BDN_LAUNCH", ResponseElementName="RSZ_X_BDN_LAUNCH.Response")]
		public virtual void RSZ_X_BDN_LAUNCH([RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC, [RfcParameterAttribute(AbapName="E_T_PARAMS",RfcType=RFCTYPE.RFCTYPE_TABLE,Direction=RFCINOUT.RFCINOUT_INOUT,Optional=false)] [XmlArrayAttribute("E_--5fT_--5fPARAMS", Namespace="", IsNullable=false)] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_EPAR_BDN_LAUNCHTable E_T_PARAMS, [RfcParameterAttribute(AbapName="I_T_PARAMS",RfcType=RFCTYPE.RFCTYPE_TABLE,Direction=RFCINOUT.RFCINOUT_INOUT,Optional=false)] [XmlArrayAttribute("I_--5fT_--5fPARAMS", Namespace="", IsNullable=false)] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZX_IPAR_BDN_LAUNCHTable I_T_PARAMS) {
			// Both tables are INOUT, so both are sent in declaration order, E_T_PARAMS then
			// I_T_PARAMS, even though the first is named as an export. This call has no scalar
			// inputs.
			System.Object[] results = this.SAPInvoke("RSZ_X_BDN_LAUNCH", new object[] {
						E_T_PARAMS,
						I_T_PARAMS});
			// Three results come back: the return code at 0, then the two tables at 1 and 2. This
			// matches the signature order E_SUBRC, E_T_PARAMS, I_T_PARAMS.
			E_SUBRC = ((int)(results[0]));
			// Reordering the two table parameters in the signature without changing these indices
			// would make the casts mismatch the returned objects.
			E_T_PARAMS = ((RSZX_EPAR_BDN_LAUNCHTable)(results[1]));
			// I_T_PARAMS is also overwritten with the returned table. Callers pass it by ref and
			// get a possibly different object back, even though it holds the input list.
			I_T_PARAMS = ((RSZX_IPAR_BDN_LAUNCHTable)(results[2]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_AUTHTY_CHECK")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_AUTHTY_CHECK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_AUTHTY_CHECK", ResponseElementName="RSZ_X_COMPONENT_AUTHTY_CHECK.Response")]
		public virtual void RSZ_X_COMPONENT_AUTHTY_CHECK([RfcParameterAttribute(AbapName="I_ACTVT",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=2,Length2=4,Optional=false)] [XmlElementAttribute("I_--5fACTVT", Namespace="", IsNullable=false)] string I_ACTVT, [RfcParameterAttribute(AbapName="I_COMPID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fCOMPID", Namespace="", IsNullable=false)] string I_COMPID, [RfcParameterAttribute(AbapName="I_COMPTYPE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=3,Length2=6,Optional=true)] [XmlElementAttribute("I_--5fCOMPTYPE", Namespace="", IsNullable=false)] string I_COMPTYPE, [RfcParameterAttribute(AbapName="I_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fCOMPUID", Namespace="", IsNullable=false)] string I_COMPUID, [RfcParameterAttribute(AbapName="I_GENUNIID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fGENUNIID", Namespace="", IsNullable=false)] string I_GENUNIID, [RfcParameterAttribute(AbapName="I_INFOCUBE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fINFOCUBE", Namespace="", IsNullable=false)] string I_INFOCUBE, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC) {
			// Six inputs are sent, and only I_ACTVT is non-optional. Optional inputs that the
			// caller leaves null still take their slot, so every later position stays aligned.
			System.Object[] results = this.SAPInvoke("RSZ_X_COMPONENT_AUTHTY_CHECK", new object[] {
						I_ACTVT,
						I_COMPID,
						I_COMPTYPE,
						I_COMPUID,
						I_GENUNIID,
						I_INFOCUBE});
			// The single result is the return code, and the wrapper does not interpret it, so
			// callers decide what a non-zero value means.
			E_SUBRC = ((int)(results[0]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_DELETE")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_DELETE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_DELETE", ResponseElementName="RSZ_X_COMPONENT_DELETE.Response")]
		public virtual void RSZ_X_COMPONENT_DELETE([RfcParameterAttribute(AbapName="I_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=false)] [XmlElementAttribute("I_--5fCOMPUID", Namespace="", IsNullable=false)] string I_COMPUID, [RfcParameterAttribute(AbapName="I_DELETE_VARIABLES",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fDELETE_--5fVARIABLES", Namespace="", IsNullable=false)] string I_DELETE_VARIABLES, [RfcParameterAttribute(AbapName="I_ENQMODE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fENQMODE", Namespace="", IsNullable=false)] string I_ENQMODE, [RfcParameterAttribute(AbapName="I_OBJVERS",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fOBJVERS", Namespace="", IsNullable=false)] string I_OBJVERS, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC) {
			// I_COMPUID is the only required input here. The three one-character flags are
			// optional and are forwarded exactly as given, with no defaulting in this method.
			System.Object[] results = this.SAPInvoke("RSZ_X_COMPONENT_DELETE", new object[] {
						I_COMPUID,
						I_DELETE_VARIABLES,
						I_ENQMODE,
						I_OBJVERS});
			// The return code is the only result and nothing here checks it. A non-zero code
			// therefore does not raise an exception here; only a failure inside SAPInvoke or the
			// cast does.
			E_SUBRC = ((int)(results[0]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_DEQUEUE")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_DEQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_DEQUEUE", ResponseElementName="RSZ_X_COMPONENT_DEQUEUE.Response")]
		public virtual void RSZ_X_COMPONENT_DEQUEUE([RfcParameterAttribute(AbapName="I_COMPID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fCOMPID", Namespace="", IsNullable=false)] string I_COMPID, [RfcParameterAttribute(AbapName="I_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fCOMPUID", Namespace="", IsNullable=false)] string I_COMPUID, [RfcParameterAttribute(AbapName="I_GENUNIID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fGENUNIID", Namespace="", IsNullable=false)] string I_GENUNIID, [RfcParameterAttribute(AbapName="I_MODE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fMODE", Namespace="", IsNullable=false)] string I_MODE, [RfcParameterAttribute(AbapName="I_OBJVERS",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fOBJVERS", Namespace="", IsNullable=false)] string I_OBJVERS, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC) {
			// Takes the same five optional keys as RSZ_X_COMPONENT_ENQUEUE below, in the same
			// order, but sends no table.
			System.Object[] results = this.SAPInvoke("RSZ_X_COMPONENT_DEQUEUE", new object[] {
						I_COMPID,
						I_COMPUID,
						I_GENUNIID,
						I_MODE,
						I_OBJVERS});
			// Only the return code comes back. The class keeps no record of earlier enqueue calls,
			// so matching each enqueue with a dequeue is up to the caller.
			E_SUBRC = ((int)(results[0]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_ENQUEUE")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_ENQUEUE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_ENQUEUE", ResponseElementName="RSZ_X_COMPONENT_ENQUEUE.Response")]
		public virtual void RSZ_X_COMPONENT_ENQUEUE([RfcParameterAttribute(AbapName="I_COMPID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fCOMPID", Namespace="", IsNullable=false)] string I_COMPID, [RfcParameterAttribute(AbapName="I_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fCOMPUID", Namespace="", IsNullable=false)] string I_COMPUID, [RfcParameterAttribute(AbapName="I_GENUNIID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fGENUNIID", Namespace="", IsNullable=false)] string I_GENUNIID, [RfcParameterAttribute(AbapName="I_MODE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fMODE", Namespace="", IsNullable=false)] string I_MODE, [RfcParameterAttribute(AbapName="I_OBJVERS",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fOBJVERS", Namespace="", IsNullable=false)] string I_OBJVERS, [RfcParameterAttribute(AbapName="E_CANCELED",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("E_--5fCANCELED", Namespace="", IsNullable=false)] out string E_CANCELED, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC, [RfcParameterAttribute(AbapName="E_T_ELTTASK",RfcType=RFCTYPE.RFCTYPE_TABLE,Direction=RFCINOUT.RFCINOUT_INOUT,Optional=false)] [XmlArrayAttribute("E_--5fT_--5fELTTASK", Namespace="", IsNullable=false)] [XmlArrayItemAttribute("item", IsNullable=false)] ref RSZ_X_ELTTASKTable E_T_ELTTASK) {
			// The five optional key inputs are followed by the INOUT task table as the sixth
			// element. E_CANCELED and E_SUBRC are output-only and do not appear in the array.
			System.Object[] results = this.SAPInvoke("RSZ_X_COMPONENT_ENQUEUE", new object[] {
						I_COMPID,
						I_COMPUID,
						I_GENUNIID,
						I_MODE,
						I_OBJVERS,
						E_T_ELTTASK});
			// Output slots follow the signature order: the one-character cancel flag at 0, the
			// return code at 1 and the task table at 2. A null flag passes through the string cast
			// unchanged.
			E_CANCELED = ((string)(results[0]));
			// Unboxing throws if this slot is null. In that case E_CANCELED has already been
			// assigned, but E_T_ELTTASK still holds the table the caller passed in.
			E_SUBRC = ((int)(results[1]));
			// The caller's table variable is reassigned to the returned object, which is the same
			// pattern as the other table-returning methods.
			E_T_ELTTASK = ((RSZ_X_ELTTASKTable)(results[2]));
		}
		
		/// <remarks/>
		[RfcMethodAttribute(AbapName="RSZ_X_COMPONENT_EXIST")]
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_EXIST", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_EXIST", ResponseElementName="RSZ_X_COMPONENT_EXIST.Response")]
		public virtual void RSZ_X_COMPONENT_EXIST([RfcParameterAttribute(AbapName="I_CHECK_NAME",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fCHECK_--5fNAME", Namespace="", IsNullable=false)] string I_CHECK_NAME, [RfcParameterAttribute(AbapName="I_COMPID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("I_--5fCOMPID", Namespace="", IsNullable=false)] string I_COMPID, [RfcParameterAttribute(AbapName="I_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("I_--5fCOMPUID", Namespace="", IsNullable=false)] string I_COMPUID, [RfcParameterAttribute(AbapName="I_NO_MESSAGES",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fNO_--5fMESSAGES", Namespace="", IsNullable=false)] string I_NO_MESSAGES, [RfcParameterAttribute(AbapName="I_OBJVERS",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fOBJVERS", Namespace="", IsNullable=false)] string I_OBJVERS, [RfcParameterAttribute(AbapName="I_RETURN_DEFTP",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fRETURN_--5fDEFTP", Namespace="", IsNullable=false)] string I_RETURN_DEFTP, [RfcParameterAttribute(AbapName="I_RETURN_TXTLG",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_IN,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("I_--5fRETURN_--5fTXTLG", Namespace="", IsNullable=false)] string I_RETURN_TXTLG, [RfcParameterAttribute(AbapName="E_COMPID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("E_--5fCOMPID", Namespace="", IsNullable=false)] out string E_COMPID, [RfcParameterAttribute(AbapName="E_COMPONENT_NOT_FOUND",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=1,Length2=2,Optional=true)] [XmlElementAttribute("E_--5fCOMPONENT_--5fNOT_--5fFOUND", Namespace="", IsNullable=false)] out string E_COMPONENT_NOT_FOUND, [RfcParameterAttribute(AbapName="E_COMPUID",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=25,Length2=50,Optional=true)] [XmlElementAttribute("E_--5fCOMPUID", Namespace="", IsNullable=false)] out string E_COMPUID, [RfcParameterAttribute(AbapName="E_DEFTP",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=3,Length2=6,Optional=true)] [XmlElementAttribute("E_--5fDEFTP", Namespace="", IsNullable=false)] out string E_DEFTP, [RfcParameterAttribute(AbapName="E_INFOCUBE",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=30,Length2=60,Optional=true)] [XmlElementAttribute("E_--5fINFOCUBE", Namespace="", IsNullable=false)] out string E_INFOCUBE, [RfcParameterAttribute(AbapName="E_SUBRC",RfcType=RFCTYPE.RFCTYPE_INT,Direction=RFCINOUT.RFCINOUT_OUT,Length=4,Length2=4,Optional=true)] [XmlElementAttribute("E_--5fSUBRC", Namespace="", IsNullable=false)] out int E_SUBRC, [RfcParameterAttribute(AbapName="E_TXTLG",RfcType=RFCTYPE.RFCTYPE_CHAR,Direction=RFCINOUT.RFCINOUT_OUT,Length=60,Length2=120,Optional=true)] [XmlElementAttribute("E_--5fTXTLG", Namespace="", IsNullable=false)] out string E_TXTLG) {
			// All seven inputs are optional flags or identifiers. The seven outputs are all
			// output-only, so the array carries only the inputs.
			System.Object[] results = this.SAPInvoke("RSZ_X_COMPONENT_EXIST", new object[] {
						I_CHECK_NAME,
						I_COMPID,
						I_COMPUID,
						I_NO_MESSAGES,
						I_OBJVERS,
						I_RETURN_DEFTP,
						I_RETURN_TXTLG});
			// The seven results map one-to-one onto the outputs in signature order, which here is
			// alphabetical by ABAP name: E_COMPID, E_COMPONENT_NOT_FOUND, E_COMPUID, E_DEFTP,
			// E_INFOCUBE, E_SUBRC, E_TXTLG. Adding an output anywhere but the end would shift
			// every later index.
			E_COMPID = ((string)(results[0]));
			// This is a one-character flag that stays a string. The wrapper does not turn it into
			// a bool, so callers compare the character themselves.
			E_COMPONENT_NOT_FOUND = ((string)(results[1]));
			// Returned even when the caller searched by I_COMPID. The inputs that were not used as
			// keys can be read back from the outputs.
			E_COMPUID = ((string)(results[2]));
			// Declared with length 3. Whether it is filled may depend on the I_RETURN_DEFTP flag
			// sent above, but the wrapper copies whatever comes back.
			E_DEFTP = ((string)(results[3]));
			// No input of this method names a cube, so this value comes only from the remote side.
			E_INFOCUBE = ((string)(results[4]));
			// This is the only value-type result in the method, so it is the only cast here that
			// throws on null. Every string cast accepts null.
			E_SUBRC = ((int)(results[5]));
			// Declared with length 60, the longest output in this method. The wrapper applies no
			// length check or trimming of its own.
			E_TXTLG = ((string)(results[6]));
		}
	}	
}
