/*
 * Client proxy for six remote function modules, each reached through the inherited SAPInvoke. Each
 * method puts its IN and BOTH parameters into an object array in declaration order and calls
 * SAPInvoke with the ABAP function name. It then copies the returned array back into its out and
 * ref parameters by position. The attributes on each parameter describe it twice: once for RFC
 * marshalling (type, direction, optionality, length) and once as an unqualified SOAP document
 * element. The methods keep no fields of their own, so anything about the connection lives in the
 * base class set up by the chosen constructor.
 */
using System;
using SAP.Connector;
using System.Xml.Serialization;
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Schema;


namespace dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE {
	#region BExGeneratedRSOBJS_RFC_INTERFACE
	/// <summary>
	/// Serializable lets instances be serialized; the binding puts the proxy in the RFC functions
	/// namespace, which every method's request and response namespaces repeat.
	/// </summary>
	[Serializable()]
	[WebServiceBinding ( Name = "dummy.Binding", Namespace = "urn:sap-com:document:sap:rfc:functions" )]
	public class BExGeneratedRSOBJS_RFC_INTERFACE : SAPClient {

		/// <summary>
		/// Adds nothing to the parameterless SAPClient constructor.
		/// </summary>
		public BExGeneratedRSOBJS_RFC_INTERFACE() {}
		/// <summary>
		/// Hands the connection string straight to SAPClient; this class neither parses nor stores
		/// it.
		/// </summary>
		public BExGeneratedRSOBJS_RFC_INTERFACE( string connectionString ) : base(connectionString)	{}
		/// <summary>
		/// Lets the proxy be created inside a component container, which is passed straight to the
		/// base class.
		/// </summary>
		public BExGeneratedRSOBJS_RFC_INTERFACE( IContainer container) : base(container) {}

		/// <summary>
		///   RSOBJS_CHECK - Operations for queries
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_CHECK", RequestElementName="RSOBJS_CHECK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_CHECK.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_CHECK")]
		public  virtual void RSOBJS_CHECK([XmlElement("I_S_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction = RFCINOUT.IN)] RSOBJS_S_CHECK_RFC I_S_PARAMS, [XmlElement("E_S_CHECK_RESULT", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_S_CHECK_RESULT", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_S_CHECK_RESULT_RFC E_S_CHECK_RESULT, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_WHERE_USED_LIST", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_WHERE_USED_LIST", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_WHERE_USED_LIST E_T_WHERE_USED_LIST, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// Only I_S_PARAMS and the message table are sent, because out parameters carry no
			// value in. E_T_MESSAGE is declared BOTH, so the caller's table goes to the server and
			// is replaced by what comes back.
			object[] results = this.SAPInvoke( "RSOBJS_CHECK", new object[] { I_S_PARAMS,E_T_MESSAGE});
			// The results array lists the OUT and BOTH parameters in their declaration order:
			// check result at 0, E_SUBRC at 1, where-used list at 2 and messages at 3. Reordering
			// the parameters without changing these indices would cast the wrong element.
			E_S_CHECK_RESULT = (RSOBJS_S_CHECK_RESULT_RFC) results[0];
			// The unboxing cast needs a boxed int at this index; a null or differently typed
			// element throws instead of yielding 0.
			E_SUBRC = (int) results[1];
			E_T_WHERE_USED_LIST = (RSOBJS_T_WHERE_USED_LIST) results[2];
			// The ref table is reassigned from the result, so afterwards the caller holds the
			// returned table rather than necessarily the one it passed in.
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[3];
		}

		/// <summary>
		///   RSOBJS_INIT
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_INIT", RequestElementName="RSOBJS_INIT", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_INIT.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_INIT")]
		public  virtual void RSOBJS_INIT([XmlElement("I_S_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction = RFCINOUT.IN)] RSOBJS_S_INIT_PARAMS_RFC I_S_PARAMS, [XmlElement("E_S_INIT_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_S_INIT_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_S_INIT_VALUES_RFC E_S_INIT_PARAMS, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_INIT_PARAMS_TABLE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_INIT_PARAMS_TABLE", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_DISP_VALUES_RFC E_T_INIT_PARAMS_TABLE, [XmlArray("E_T_SEARCH_ATTR", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_SEARCH_ATTR", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_SEARCH_ATTR E_T_SEARCH_ATTR, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// Same pattern as RSOBJS_CHECK with one extra output: four OUT values plus the BOTH
			// message table give five result slots.
			object[] results = this.SAPInvoke( "RSOBJS_INIT", new object[] { I_S_PARAMS,E_T_MESSAGE});
			// Slots 0 to 3 are the init structure, E_SUBRC, the display-values table and the
			// search-attribute table, matching their declaration order.
			E_S_INIT_PARAMS = (RSOBJS_S_INIT_VALUES_RFC) results[0];
			E_SUBRC = (int) results[1];
			E_T_INIT_PARAMS_TABLE = (RSOBJS_T_DISP_VALUES_RFC) results[2];
			E_T_SEARCH_ATTR = (RSOBJS_T_SEARCH_ATTR) results[3];
			// Messages come last, at index 4, because E_T_MESSAGE is the last declared parameter.
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[4];
		}

		/// <summary>
		///   RSOBJS_DELETE
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_DELETE", RequestElementName="RSOBJS_DELETE", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_DELETE.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_DELETE")]
		public  virtual void RSOBJS_DELETE([XmlElement("I_DELETE_OPTIONS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_DELETE_OPTIONS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction = RFCINOUT.IN)] RSOBJS_S_DELETE_OPTIONS I_DELETE_OPTIONS, [XmlElement("I_S_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction = RFCINOUT.IN)] RSOBJS_S_DELETE_RFC I_S_PARAMS, [XmlElement("E_S_CHECK_RESULT", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_S_CHECK_RESULT", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_S_CHECK_RESULT_RFC E_S_CHECK_RESULT, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_WHERE_USED_LIST", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_WHERE_USED_LIST", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_WHERE_USED_LIST E_T_WHERE_USED_LIST, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// The attributes mark both input structures optional here, unlike RSOBJS_CHECK. Each
			// still takes a fixed position in the array, I_DELETE_OPTIONS before I_S_PARAMS,
			// matching the declared order.
			object[] results = this.SAPInvoke( "RSOBJS_DELETE", new object[] { I_DELETE_OPTIONS,I_S_PARAMS,E_T_MESSAGE});
			// Outputs mirror RSOBJS_CHECK: check result, E_SUBRC, where-used list and messages at
			// indices 0 to 3.
			E_S_CHECK_RESULT = (RSOBJS_S_CHECK_RESULT_RFC) results[0];
			E_SUBRC = (int) results[1];
			E_T_WHERE_USED_LIST = (RSOBJS_T_WHERE_USED_LIST) results[2];
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[3];
		}

		/// <summary>
		///   RSOBJS_ALTER_NODE_REFS
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_ALTER_NODE_REFS", RequestElementName="RSOBJS_ALTER_NODE_REFS", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_ALTER_NODE_REFS.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_ALTER_NODE_REFS")]
		public  virtual void RSOBJS_ALTER_NODE_REFS([XmlElement("I_DELETE_OPTIONS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_DELETE_OPTIONS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction = RFCINOUT.IN)] RSOBJS_S_DELETE_OPTIONS I_DELETE_OPTIONS, [XmlElement("I_S_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction = RFCINOUT.IN)] RSOBJS_S_ALTER_NODE_REFS_RFC I_S_PARAMS, [XmlElement("E_S_CHECK_RESULT", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_S_CHECK_RESULT", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_S_CHECK_RESULT_RFC E_S_CHECK_RESULT, [XmlElement("E_S_NEW_NODE", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_S_NEW_NODE", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_S_NODES_RFC E_S_NEW_NODE, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_WHERE_USED_LIST", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_WHERE_USED_LIST", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_WHERE_USED_LIST E_T_WHERE_USED_LIST, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// Sends the same optional delete options as RSOBJS_DELETE, but here I_S_PARAMS is
			// marked required.
			object[] results = this.SAPInvoke( "RSOBJS_ALTER_NODE_REFS", new object[] { I_DELETE_OPTIONS,I_S_PARAMS,E_T_MESSAGE});
			E_S_CHECK_RESULT = (RSOBJS_S_CHECK_RESULT_RFC) results[0];
			// The new node structure sits at index 1, between the check result and E_SUBRC. That
			// moves E_SUBRC to index 2 and shifts every later output by one compared with
			// RSOBJS_DELETE.
			E_S_NEW_NODE = (RSOBJS_S_NODES_RFC) results[1];
			E_SUBRC = (int) results[2];
			E_T_WHERE_USED_LIST = (RSOBJS_T_WHERE_USED_LIST) results[3];
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[4];
		}

		/// <summary>
		///   RSOBJS_GET_NODES
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_GET_NODES", RequestElementName="RSOBJS_GET_NODES", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_GET_NODES.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_GET_NODES")]
		public  virtual void RSOBJS_GET_NODES([XmlElement("I_S_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=false, Direction = RFCINOUT.IN)] RSOBJS_S_INPUT_PARAMS I_S_PARAMS, [XmlElement("I_S_SEARCH_PARAMS", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_S_SEARCH_PARAMS", RfcType=RFCTYPE.RFCTYPE_STRUCTURE, Optional=true, Direction = RFCINOUT.IN)] RSOBJS_S_SEARCH_PARAMS I_S_SEARCH_PARAMS, [XmlArray("I_T_SEARCH_ATTR", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_T_SEARCH_ATTR", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction = RFCINOUT.IN)] RSOBJS_T_SEARCH_ATTR I_T_SEARCH_ATTR, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_NODE_PROPERTIES", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_NODE_PROPERTIES", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_NODE_PROPERTIES E_T_NODE_PROPERTIES, [XmlArray("E_T_NODES", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_NODES", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction=RFCINOUT.OUT)] out RSOBJS_T_NODES_RFC E_T_NODES, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// Four values go out: the required parameters, the optional search parameters, the
			// optional search-attribute table and the message table.
			object[] results = this.SAPInvoke( "RSOBJS_GET_NODES", new object[] { I_S_PARAMS,I_S_SEARCH_PARAMS,I_T_SEARCH_ATTR,E_T_MESSAGE});
			// No structure precedes E_SUBRC among this method's outputs, so it is result 0,
			// followed by node properties and nodes.
			E_SUBRC = (int) results[0];
			E_T_NODE_PROPERTIES = (RSOBJS_T_NODE_PROPERTIES) results[1];
			E_T_NODES = (RSOBJS_T_NODES_RFC) results[2];
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[3];
		}

		/// <summary>
		///   RSOBJS_WHERE_USED_LIST
		/// </summary>
		[ SoapDocumentMethod("http://tempuri.org/RSOBJS_WHERE_USED_LIST", RequestElementName="RSOBJS_WHERE_USED_LIST", RequestNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSOBJS_WHERE_USED_LIST.Response", ResponseNamespace="urn:sap-com:document:sap:rfc:functions")]
		[ RfcMethod(AbapName= "RSOBJS_WHERE_USED_LIST")]
		public  virtual void RSOBJS_WHERE_USED_LIST([XmlElement("I_OBJ_KEY", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_OBJ_KEY", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction = RFCINOUT.IN, Length = 40, Length2 = 80)] string I_OBJ_KEY, [XmlElement("I_OBJ_TYPE", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="I_OBJ_TYPE", RfcType=RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction = RFCINOUT.IN, Length = 4, Length2 = 8)] string I_OBJ_TYPE, [XmlElement("E_SUBRC", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_SUBRC", RfcType=RFCTYPE.RFCTYPE_INT, Optional=true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, [XmlArray("E_T_WHERE_USED_LIST", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_WHERE_USED_LIST", RfcType=RFCTYPE.RFCTYPE_XMLDATA, Optional=true, Direction = RFCINOUT.OUT)] out RSOBJS_T_WHERE_USED_LIST E_T_WHERE_USED_LIST, [XmlArray("E_T_MESSAGE", IsNullable=false, Form = XmlSchemaForm.Unqualified), XmlArrayItem("item", IsNullable=false, Form = XmlSchemaForm.Unqualified), RfcParameter(AbapName="E_T_MESSAGE", RfcType=RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE ) {
			// The object is identified by two plain strings whose RFC attributes give 40 and 4
			// characters. Both character fields in this file have a Length2 twice their Length.
			object[] results = this.SAPInvoke( "RSOBJS_WHERE_USED_LIST", new object[] { I_OBJ_KEY,I_OBJ_TYPE,E_T_MESSAGE});
			// With only two OUT parameters besides the messages, E_SUBRC is index 0 and the
			// where-used list is index 1.
			E_SUBRC = (int) results[0];
			E_T_WHERE_USED_LIST = (RSOBJS_T_WHERE_USED_LIST) results[1];
			// Messages sit at index 2, last, as in every other method of this class.
			E_T_MESSAGE = (BICS_PROV_T_MESSAGE) results[2];
		}
	}
	#endregion
}
