/*
 * Exposes two remote function modules, RS_BEX_REPORT_LOAD_RFC and RS_BEX_REPORT_SAVE_RFC, as typed
 * C# methods on an SAP .NET Connector client. Each method does three things: it packs its IN and
 * BOTH arguments into an object array in declaration order, passes that array with the ABAP
 * function name to the inherited SAPInvoke, and copies the returned array by position into its out
 * and ref parameters. The load call sends one RSER_IPAR_OBJGET and gets back two XML strings, a
 * header, a text, a version, an RSER_EPAR_OBJGET and a cross-reference table; the save call sends
 * values of those kinds back with an RSER_IPAR_OBJSET. Both return a one-character maximum message
 * type, an integer return code and a BICS_PROV_T_MESSAGE table.
 */
using System;
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using SAP.Connector;

namespace dramevel.bi.et.Communication.RS_BEX_REPORT
{
    /// <summary>
    /// The class is Serializable, and the binding attribute puts it under the RFC functions XML
    /// namespace that both methods' SOAP request and response elements also use; every remote call
    /// goes through the SAPClient base.
    /// </summary>
    [Serializable()]
    [System.Web.Services.WebServiceBindingAttribute(Name = "dummy.Binding", Namespace = "urn:sap-com:document:sap:rfc:functions")]
    public class BExGeneratedRS_BEX_REPORT : SAPClient
    {
        public const string X_MESSAGE = "X_MESSAGE";

        /// <summary>
        /// Passes nothing to the base class, so whatever connection the base sets up by default is
        /// what the calls use.
        /// </summary>
        public BExGeneratedRS_BEX_REPORT()
        {

        }
        /// <summary>
        /// Hands the connection string unchanged to the SAPClient base constructor.
        /// </summary>
        public BExGeneratedRS_BEX_REPORT(string connectionString) : base(connectionString)
        {
        }
        /// <summary>
        /// Lets the client be created inside a System.ComponentModel container, passing the
        /// container straight to the base.
        /// </summary>
        public BExGeneratedRS_BEX_REPORT(System.ComponentModel.IContainer container): base(container)
        {
		}
		
        /// <summary>
        /// RfcMethodAttribute binds this method to the ABAP function RS_BEX_REPORT_LOAD_RFC, and
        /// the SOAP attribute gives the request element that same name and the response element a
        /// .Response suffix. The parameter attributes give each parameter's ABAP name, RFC type and
        /// direction, plus a pair of lengths for the CHAR and INT parameters; only I_S_PARAMS and
        /// E_T_REPORT_XREF are marked non-optional.
        /// </summary>
        [SoapDocumentMethodAttribute("http://tempuri.org/RS_BEX_REPORT_LOAD_RFC", RequestNamespace = "urn:sap-com:document:sap:rfc:functions", ResponseNamespace = "urn:sap-com:document:sap:rfc:functions", RequestElementName = "RS_BEX_REPORT_LOAD_RFC", ResponseElementName = "RS_BEX_REPORT_LOAD_RFC.Response")]
        [RfcMethodAttribute(AbapName = "RS_BEX_REPORT_LOAD_RFC")]
        public virtual void RS_BEX_REPORT_LOAD_RFC(
            [XmlElement("I_S_PARAMS", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_S_PARAMS", RfcType = RFCTYPE.STRUCTURE, Optional = false, Direction = RFCINOUT.IN)] RSER_IPAR_OBJGET I_S_PARAMS, 
            [XmlElement("E_MAX_MESSAGE_TYPE", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_MAX_MESSAGE_TYPE", RfcType = RFCTYPE.CHAR, Optional = true, Direction = RFCINOUT.OUT, Length = 1, Length2 = 2)] out string E_MAX_MESSAGE_TYPE, 
            [XmlElement("E_REPORT_DESIGN_XML", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_REPORT_DESIGN_XML", RfcType = RFCTYPE.XSTRING, Optional = true, Direction = RFCINOUT.OUT)] out string E_REPORT_DESIGN_XML, 
            [XmlElement("E_REPORT_HEADER", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_REPORT_HEADER", RfcType = RFCTYPE.STRUCTURE, Optional = true, Direction = RFCINOUT.OUT)] out RSER_X_HEADER E_REPORT_HEADER, 
            [XmlElement("E_REPORT_RUNTIME_XML", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_REPORT_RUNTIME_XML", RfcType = RFCTYPE.XSTRING, Optional = true, Direction = RFCINOUT.OUT)] out string E_REPORT_RUNTIME_XML, 
            [XmlElement("E_REPORT_TEXT", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_REPORT_TEXT", RfcType = RFCTYPE.STRUCTURE, Optional = true, Direction = RFCINOUT.OUT)] out RSER_X_TEXT E_REPORT_TEXT, 
            [XmlElement("E_REPORT_VERSION", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_REPORT_VERSION", RfcType = RFCTYPE.CHAR, Optional = true, Direction = RFCINOUT.OUT, Length = 3, Length2 = 6)] out string E_REPORT_VERSION, 
            [XmlElement("E_S_PARAMS", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_S_PARAMS", RfcType = RFCTYPE.STRUCTURE, Optional = true, Direction = RFCINOUT.OUT)] out RSER_EPAR_OBJGET E_S_PARAMS, 
            [XmlElement("E_SUBRC", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = RFCTYPE.INT, Optional = true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC, 
            [XmlArray("E_T_MESSAGE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false), XmlArrayItem("item", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)][RfcParameterAttribute(AbapName = "E_T_MESSAGE", RfcType = RFCTYPE.TABLE, Optional = true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
            [XmlArray("E_T_REPORT_XREF", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false), XmlArrayItem("item", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)][RfcParameterAttribute(AbapName = "E_T_REPORT_XREF", RfcType = RFCTYPE.TABLE, Optional = false, Direction = RFCINOUT.BOTH)] ref RSER_X_ERPTXREFTable E_T_REPORT_XREF)
        {
            // Only the single IN parameter and the two BOTH tables go into the request, in their
            // signature order; the eight OUT parameters have no value yet and are left out.
            object[] results = this.SAPInvoke("RS_BEX_REPORT_LOAD_RFC", new object[] { 
                        I_S_PARAMS,
                        E_T_MESSAGE,
                        E_T_REPORT_XREF});
            // The results array is read purely by position: indices 0 to 7 are the OUT parameters
            // and 8 and 9 are the two BOTH tables, matching their order in the signature. Adding,
            // removing or reordering a parameter shifts these indices, and a slot holding the
            // wrong type shows up as an InvalidCastException at run time.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_REPORT_DESIGN_XML = ((string)(results[1]));
            E_REPORT_HEADER = ((RSER_X_HEADER)(results[2]));
            E_REPORT_RUNTIME_XML = ((string)(results[3]));
            E_REPORT_TEXT = ((RSER_X_TEXT)(results[4]));
            E_REPORT_VERSION = ((string)(results[5]));
            E_S_PARAMS = ((RSER_EPAR_OBJGET)(results[6]));
            // Unboxing to int needs an actual boxed int in slot 7; a null there throws
            // NullReferenceException rather than giving 0.
            E_SUBRC = ((int)(results[7]));
            // The caller's ref variables are reassigned to whatever table objects come back in
            // slots 8 and 9, so callers should read the tables from these variables after the
            // call.
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[8]));
            E_T_REPORT_XREF = ((RSER_X_ERPTXREFTable)(results[9]));
        }

        /// <summary>
        /// Bound the same way to RS_BEX_REPORT_SAVE_RFC; here all six single-value IN parameters
        /// and the I_T_XREF table are non-optional, while the two OUT values and the message table
        /// are optional.
        /// </summary>
        [SoapDocumentMethodAttribute("http://tempuri.org/RS_BEX_REPORT_SAVE_RFC", RequestNamespace = "urn:sap-com:document:sap:rfc:functions", ResponseNamespace = "urn:sap-com:document:sap:rfc:functions", RequestElementName = "RS_BEX_REPORT_SAVE_RFC", ResponseElementName = "RS_BEX_REPORT_SAVE_RFC.Response")]
        [RfcMethodAttribute(AbapName = "RS_BEX_REPORT_SAVE_RFC")]
        public virtual void RS_BEX_REPORT_SAVE_RFC(
            [XmlElement("I_REPORT_DESIGN_XML", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_REPORT_DESIGN_XML", RfcType = RFCTYPE.XSTRING, Optional = false, Direction = RFCINOUT.IN)] string I_REPORT_DESIGN_XML,
            [XmlElement("I_REPORT_HEADER", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_REPORT_HEADER", RfcType = RFCTYPE.STRUCTURE, Optional = false, Direction = RFCINOUT.IN)] RSER_X_HEADER I_REPORT_HEADER,
            [XmlElement("I_REPORT_RUNTIME_XML", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_REPORT_RUNTIME_XML", RfcType = RFCTYPE.XSTRING, Optional = false, Direction = RFCINOUT.IN)] string I_REPORT_RUNTIME_XML,
            [XmlElement("I_REPORT_VERSION", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_REPORT_VERSION", RfcType = RFCTYPE.CHAR, Optional = false, Direction = RFCINOUT.IN, Length = 3, Length2 = 6)] string I_REPORT_VERSION,
            [XmlElement("I_S_PARAMS", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_S_PARAMS", RfcType = RFCTYPE.STRUCTURE, Optional = false, Direction = RFCINOUT.IN)] RSER_IPAR_OBJSET I_S_PARAMS,
            [XmlElement("I_TEXT", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "I_TEXT", RfcType = RFCTYPE.STRUCTURE, Optional = false, Direction = RFCINOUT.IN)] RSER_X_TEXT I_TEXT, 
            [XmlElement("E_MAX_MESSAGE_TYPE", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_MAX_MESSAGE_TYPE", RfcType = RFCTYPE.CHAR, Optional = true, Direction = RFCINOUT.OUT, Length = 1, Length2 = 2)] out string E_MAX_MESSAGE_TYPE,
            [XmlElement("E_SUBRC", IsNullable = false, Form = System.Xml.Schema.XmlSchemaForm.Unqualified)][RfcParameterAttribute(AbapName = "E_SUBRC", RfcType = RFCTYPE.INT, Optional = true, Direction = RFCINOUT.OUT, Length = 4, Length2 = 4)] out int E_SUBRC,
            [XmlArray("E_T_MESSAGE", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false), XmlArrayItem("item", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)][RfcParameterAttribute(AbapName = "E_T_MESSAGE", RfcType = RFCTYPE.TABLE, Optional = true, Direction = RFCINOUT.BOTH)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE,
            [XmlArray("I_T_XREF", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false), XmlArrayItem("item", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)][RfcParameterAttribute(AbapName = "I_T_XREF", RfcType = RFCTYPE.TABLE, Optional = false, Direction = RFCINOUT.BOTH)] ref RSER_X_ERPTXREFTable I_T_XREF)
        {
            // Eight values go out, in signature order: the six IN parameters followed by the two
            // BOTH tables. E_MAX_MESSAGE_TYPE and E_SUBRC are left out because they are OUT only.
            object[] results = this.SAPInvoke("RS_BEX_REPORT_SAVE_RFC", new object[] {
                        I_REPORT_DESIGN_XML,
                        I_REPORT_HEADER,
                        I_REPORT_RUNTIME_XML,
                        I_REPORT_VERSION,
                        I_S_PARAMS,
                        I_TEXT,
                        E_T_MESSAGE,
                        I_T_XREF});
            // Four results come back, read by position in signature order: the message type at 0,
            // the return code at 1, then the message and cross-reference tables at 2 and 3, which
            // replace the caller's ref variables.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_SUBRC = ((int)(results[1]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[2]));
            I_T_XREF = ((RSER_X_ERPTXREFTable)(results[3]));
        }
    }
}
