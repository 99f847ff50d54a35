/*
 * Exposes a set of remote RRXWS function modules as typed C# methods on a client derived from
 * SAPClient. Each method copies its input values and every table argument into an object array in
 * declaration order, calls the inherited SAPInvoke with the function name, and casts the returned
 * array back onto its out and ref parameters by position. As the reads here show, the result array
 * holds only the outputs: non-table exports first, in declaration order, then the tables. Its
 * indices therefore differ from the request array's whenever a method has input-only values or
 * exports. The class adds no fields beyond one string constant, and its methods do not depend on
 * one another's calls.
 */
namespace dramevel.bi.et.Communication.RRXWS

{
    using System.Xml.Serialization;

    using System;

    using System.Web.Services.Protocols;

    using System.Web.Services;

    using SAP.Connector;

    

    

    /// <summary>
    /// Serializable marks the client for runtime serialization. The WebServiceBinding attribute
    /// names a binding in the urn:sap-com:document:sap:rfc:functions namespace, which every
    /// SoapDocumentMethod attribute below repeats as its request and response namespace. The class
    /// declares no instance fields, so any connection state belongs to the SAPClient base that the
    /// constructors feed.
    /// </summary>
    [System.SerializableAttribute()]

    [System.Web.Services.WebServiceBindingAttribute(Name="dummy.Binding", Namespace="urn:sap-com:document:sap:rfc:functions")]

    public class BExGeneratedRRXWS : SAPClient {
        
        /// <summary>
        /// Public constant whose value is the same text as its own name, available to callers as a
        /// fixed key string.
        /// </summary>
        public const string X_MESSAGE = "X_MESSAGE";
        
        /// <summary>
        /// Adds no setup of its own beyond what the parameterless SAPClient base constructor does.
        /// </summary>
        public BExGeneratedRRXWS() {
        }
        
        /// <summary>
        /// Hands the container to the SAPClient base constructor unchanged; this class keeps no
        /// reference to it itself.
        /// </summary>
        public BExGeneratedRRXWS(System.ComponentModel.IContainer container) : 
                base(container) {
        }
        
        /// <summary>
        /// Forwards the connection string to the base constructor unchanged; this class does no
        /// parsing or checking of it.
        /// </summary>
        public BExGeneratedRRXWS(string connectionString) : base(connectionString) {}
        
        /// <summary>
        /// Calls RRXWS_RENDERER_GET_I with five optional INOUT tables. The function has no scalar
        /// inputs and no exports, so the request and result arrays line up one to one:
        /// paramValues[0..4] and results[0..4] hold the same five tables in the same order. The
        /// XmlArrayItem attributes make each table row serialize as an element named item, and
        /// Unqualified form keeps child elements free of the namespace.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_RENDERER_GET_I", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_RENDERER_GET_I", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_RENDERER_GET_I.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_RENDERER_GET_I")]
        public virtual void RRXWS_RENDERER_GET_I([System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTR_DEP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] 
                    ref RRXWS_RENDERER_DEPTable E_T_ATTR_DEP, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTRIBUTE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_ATTRIBUTETable E_T_ATTRIBUTE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FIXVAL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXW1_FIXVALTable E_T_FIXVAL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RENDERER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDERERTable E_T_RENDERER, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPIRET2Table E_T_RETURN) {
            // The null start only gives the local a definite value; SAPInvoke assigns it before
            // any read.
            object[] results = null;
            // This literal has to match the AbapName in the RfcMethod attribute above. The
            // attribute only describes the method, while this string is what SAPInvoke actually
            // receives, so renaming one without the other leaves them out of step.
            string functionName = "RRXWS_RENDERER_GET_I";
            // Five slots, one per table. A table the caller leaves null is still sent, because
            // each slot simply holds whatever reference was passed in.
            object[] paramValues = new object[5];
            // Slots follow declaration order, not naming. The E_ prefix does not make a table
            // output-only here: each table is declared INOUT, so it goes out with the request as
            // well.
            paramValues[0] = E_T_ATTR_DEP;
            paramValues[1] = E_T_ATTRIBUTE;
            paramValues[2] = E_T_FIXVAL;
            paramValues[3] = E_T_RENDERER;
            paramValues[4] = E_T_RETURN;
            // SAPInvoke is inherited from SAPClient; it gets the function name and the positional
            // values and returns an object array. The reads below assume that array has at least
            // five slots in this order.
            results = this.SAPInvoke(functionName, paramValues);
            // Each ref argument is overwritten from its result slot, so the caller's variable ends
            // up holding whatever object came back at that index. A slot of another type throws
            // InvalidCastException at the cast, and a null slot sets the caller's table to null.
            E_T_ATTR_DEP = ((RRXWS_RENDERER_DEPTable)(results[0]));
            E_T_ATTRIBUTE = ((RRXWS_ATTRIBUTETable)(results[1]));
            E_T_FIXVAL = ((RRXW1_FIXVALTable)(results[2]));
            E_T_RENDERER = ((RRXWS_RENDERERTable)(results[3]));
            // E_T_RETURN is read last. Unlike RRXWS_RENDERER_GET, this variant declares no RETURN
            // structure, so BAPIRET2 rows come back only through this table.
            E_T_RETURN = ((BAPIRET2Table)(results[4]));
        }
        
        /// <summary>
        /// Calls RRXWS_MIME_EXPORT with two optional INOUT tables and reads back one integer export
        /// plus both tables. E_SUBRC is an out parameter, so it never enters paramValues. It
        /// arrives first in the results, which moves each table one slot to the right of its
        /// request position.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_MIME_EXPORT", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_MIME_EXPORT", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_MIME_EXPORT.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_MIME_EXPORT")]
        public virtual void RRXWS_MIME_EXPORT(
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSZ_PUBL_MIME_VERSIONTable E_T_VERSION, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_FOLDER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSZ_PUBL_MIME_EXPORTTable I_T_FOLDER) {
            object[] results = null;
            string functionName = "RRXWS_MIME_EXPORT";
            // Two slots: only the ref tables are sent, because the out int E_SUBRC has no value to
            // send.
            object[] paramValues = new object[2];
            // Despite its I_ prefix, I_T_FOLDER is INOUT like E_T_VERSION, so after the call the
            // caller's folder table is replaced by the one returned.
            paramValues[0] = E_T_VERSION;
            paramValues[1] = I_T_FOLDER;
            // Worked example of the shift: E_T_VERSION goes out at paramValues[0] and returns at
            // results[1], and I_T_FOLDER goes out at [1] and returns at [2], because E_SUBRC takes
            // results[0].
            results = this.SAPInvoke(functionName, paramValues);
            // This is an unboxing cast, so results[0] must hold a boxed int. A null slot throws
            // NullReferenceException, and a boxed value of another numeric type throws
            // InvalidCastException; the out parameter is never quietly left at zero.
            E_SUBRC = ((int)(results[0]));
            E_T_VERSION = ((RSZ_PUBL_MIME_VERSIONTable)(results[1]));
            I_T_FOLDER = ((RSZ_PUBL_MIME_EXPORTTable)(results[2]));
        }
        
        /// <summary>
        /// Calls RRXWS_LOAD_ITEM_I with three required character inputs and three required tables.
        /// The inputs are sent but not returned, so the results start with the tables:
        /// paramValues[3], [4] and [5] come back as results[0], [1] and [2]. On each character
        /// parameter in this class Length2 is twice Length, for example 20 and 40 on I_ITEMID; the
        /// integer parameters keep both at 4.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_LOAD_ITEM_I", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_LOAD_ITEM_I", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_LOAD_ITEM_I.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_LOAD_ITEM_I")]
        public virtual void RRXWS_LOAD_ITEM_I(
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CUSTOM_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPICONTENTable E_T_CUSTOM_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RENDER_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDER_ATRTable E_T_RENDER_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPIRET2Table E_T_RETURN) {
            object[] results = null;
            string functionName = "RRXWS_LOAD_ITEM_I";
            object[] paramValues = new object[6];
            // Character inputs go in as plain strings. This method does not pad, trim or check
            // them against the declared lengths of 20, 40 and 25 for I_ITEMID, I_VIEWID and
            // I_WBID.
            paramValues[0] = I_ITEMID;
            paramValues[1] = I_VIEWID;
            paramValues[2] = I_WBID;
            // These three tables are Optional=false, whereas in RRXWS_LOAD_ITEM the same-named
            // E_T_CUSTOM_ATR and E_T_RENDER_ATR are optional.
            paramValues[3] = E_T_CUSTOM_ATR;
            paramValues[4] = E_T_RENDER_ATR;
            paramValues[5] = E_T_RETURN;
            // The result holds only the three tables, so read indices restart at zero.
            results = this.SAPInvoke(functionName, paramValues);
            // results[0] is the table sent at paramValues[3]. Reading from the request positions
            // instead would pick the wrong slot and fail the cast or return the wrong table.
            E_T_CUSTOM_ATR = ((BAPICONTENTable)(results[0]));
            E_T_RENDER_ATR = ((RRXWS_RENDER_ATRTable)(results[1]));
            E_T_RETURN = ((BAPIRET2Table)(results[2]));
        }
        
        /// <summary>
        /// Calls RRXWS_GET_ITEM_TAG_I with six character inputs and one W3HTML table. Compared with
        /// RRXWS_GET_ITEM_TAG, both I_WBID_ITEM and I_WBID_VIEW are Optional=false here, and no
        /// BAPIRET2 structure is exported, so the table is the only result.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_GET_ITEM_TAG_I", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_GET_ITEM_TAG_I", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_GET_ITEM_TAG_I.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_GET_ITEM_TAG_I")]
        public virtual void RRXWS_GET_ITEM_TAG_I([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEM_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=20, Length2=40)] string I_ITEM_NAME, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEW_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=40, Length2=80)] string I_VIEW_NAME, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID_ITEM, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID_VIEW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID_VIEW, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref W3HTMLTable E_T_ITEM) {
            object[] results = null;
            string functionName = "RRXWS_GET_ITEM_TAG_I";
            // Seven slots: the six inputs in declaration order, then the table at [6].
            object[] paramValues = new object[7];
            // I_ITEM_NAME and I_VIEW_NAME are optional, but their slots are always filled, with
            // null if the caller passes null. Handling of a null optional value is left to
            // SAPInvoke.
            paramValues[0] = I_ITEM_NAME;
            paramValues[1] = I_ITEMID;
            paramValues[2] = I_VIEW_NAME;
            paramValues[3] = I_VIEWID;
            paramValues[4] = I_WBID_ITEM;
            paramValues[5] = I_WBID_VIEW;
            paramValues[6] = E_T_ITEM;
            // The result has a single slot. None of the six inputs comes back, so the table sent
            // at paramValues[6] is read from results[0].
            results = this.SAPInvoke(functionName, paramValues);
            E_T_ITEM = ((W3HTMLTable)(results[0]));
        }
        
        /// <summary>
        /// Calls RRXWS_GET_RENDERER_INPUT_FLAT, the widest call in the class: two required inputs,
        /// one character export and twenty optional INOUT tables. The request array holds 22 values
        /// and 21 result slots are read, the export first and then the tables. Each table's result
        /// index is its request index minus one, because two inputs drop out and one export is put
        /// in front.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_GET_RENDERER_INPUT_FLAT", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_GET_RENDERER_INPUT_FLAT", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_GET_RENDERER_INPUT_FLAT.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_GET_RENDERER_INPUT_FLAT")]
        public virtual void RRXWS_GET_RENDERER_INPUT_FLAT([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_PAGENO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_NUM, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=4, Length2=8)] string I_PAGENO, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_FORCE_STATEFULL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=1, Length2=2)] out string E_FORCE_STATEFULL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_ATRTable E_T_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTR_DATA_COLUMNS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_ATTR_DATATable E_T_ATTR_DATA_COLUMNS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTR_DATA_ROWS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_ATTR_DATATable E_T_ATTR_DATA_ROWS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_ATTRS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_ATTRSTable E_T_AXIS_ATTRS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_CHARS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_CHARSTable E_T_AXIS_CHARS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_DATA_COLUMNS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_DATATable E_T_AXIS_DATA_COLUMNS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_DATA_ROWS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_DATATable E_T_AXIS_DATA_ROWS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_DATA_SLICER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_DATATable E_T_AXIS_DATA_SLICER, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_AXIS_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_AXIS_INFOTable E_T_AXIS_INFO, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CELTable E_T_CEL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CELL_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPI6111CDTable E_T_CELL_DATA, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CON", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CONTable E_T_CON, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CUSTOM_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPICONTENTable E_T_CUSTOM_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_DIM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_DIMTable E_T_DIM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FAC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_FACTable E_T_FAC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HRY_TYPES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_HRY_TYPESTable E_T_HRY_TYPES, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_MEMTable E_T_MEM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_NAMED_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDER_ATRTable E_T_NAMED_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PRPTYS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_PROPERTIESTable E_T_PRPTYS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_VARTable E_T_VAR) {
            object[] results = null;
            string functionName = "RRXWS_GET_RENDERER_INPUT_FLAT";
            // 22 is 2 inputs plus 20 tables. E_FORCE_STATEFULL is out-only and has no slot.
            object[] paramValues = new object[22];
            paramValues[0] = I_ITEMID;
            // I_PAGENO is declared RFCTYPE_NUM with length 4 but is passed as a string, so the
            // caller supplies the digits as text. This method does no numeric conversion.
            paramValues[1] = I_PAGENO;
            // Request slots 2 to 21 hold the tables in declaration order. When adding or removing
            // a table, keep this order in step with the reads below and with the array size.
            paramValues[2] = E_T_ATR;
            // E_T_ATTR_DATA_COLUMNS and E_T_ATTR_DATA_ROWS share RRX_ATTR_DATATable, so only their
            // position tells them apart, and a swapped slot would pass the cast unnoticed.
            paramValues[3] = E_T_ATTR_DATA_COLUMNS;
            paramValues[4] = E_T_ATTR_DATA_ROWS;
            paramValues[5] = E_T_AXIS_ATTRS;
            paramValues[6] = E_T_AXIS_CHARS;
            // Columns, rows and slicer all use RRX_AXIS_DATATable. An index swapped among slots 7,
            // 8 and 9 would not fail any cast and would quietly mix up the three tables.
            paramValues[7] = E_T_AXIS_DATA_COLUMNS;
            paramValues[8] = E_T_AXIS_DATA_ROWS;
            paramValues[9] = E_T_AXIS_DATA_SLICER;
            paramValues[10] = E_T_AXIS_INFO;
            paramValues[11] = E_T_CEL;
            paramValues[12] = E_T_CELL_DATA;
            paramValues[13] = E_T_CON;
            paramValues[14] = E_T_CUSTOM_ATR;
            paramValues[15] = E_T_DIM;
            paramValues[16] = E_T_FAC;
            paramValues[17] = E_T_HRY_TYPES;
            paramValues[18] = E_T_MEM;
            paramValues[19] = E_T_NAMED_ATR;
            paramValues[20] = E_T_PRPTYS;
            paramValues[21] = E_T_VAR;
            // One round trip carries all twenty tables both ways, because each of them is INOUT.
            results = this.SAPInvoke(functionName, paramValues);
            // results[0] holds the one-character export. A cast to string accepts null, so a
            // missing value arrives as null instead of throwing.
            E_FORCE_STATEFULL = ((string)(results[0]));
            // Worked example of the minus-one rule: E_T_ATR leaves at paramValues[2] and is read
            // from results[1], and E_T_VAR, last at paramValues[21], is read from results[20].
            E_T_ATR = ((RRX_ATRTable)(results[1]));
            E_T_ATTR_DATA_COLUMNS = ((RRX_ATTR_DATATable)(results[2]));
            E_T_ATTR_DATA_ROWS = ((RRX_ATTR_DATATable)(results[3]));
            E_T_AXIS_ATTRS = ((RRX_AXIS_ATTRSTable)(results[4]));
            E_T_AXIS_CHARS = ((RRX_AXIS_CHARSTable)(results[5]));
            // The three RRX_AXIS_DATATable reads at 6, 7 and 8 match request slots 7, 8 and 9.
            // Their casts cannot catch a mix-up because all three share one type.
            E_T_AXIS_DATA_COLUMNS = ((RRX_AXIS_DATATable)(results[6]));
            E_T_AXIS_DATA_ROWS = ((RRX_AXIS_DATATable)(results[7]));
            E_T_AXIS_DATA_SLICER = ((RRX_AXIS_DATATable)(results[8]));
            E_T_AXIS_INFO = ((RRX_AXIS_INFOTable)(results[9]));
            E_T_CEL = ((RRX_CELTable)(results[10]));
            // E_T_CELL_DATA is the only parameter in this call typed BAPI6111CDTable.
            E_T_CELL_DATA = ((BAPI6111CDTable)(results[11]));
            E_T_CON = ((RRX_CONTable)(results[12]));
            // E_T_CUSTOM_ATR and E_T_NAMED_ATR share their types with the I_T_CUSTOM_ATR and
            // I_T_NAMED_ATR parameters of the two save-item methods. By type, the references
            // filled here can be passed straight to those calls.
            E_T_CUSTOM_ATR = ((BAPICONTENTable)(results[13]));
            E_T_DIM = ((RRX_DIMTable)(results[14]));
            E_T_FAC = ((RRX_FACTable)(results[15]));
            E_T_HRY_TYPES = ((RRX_HRY_TYPESTable)(results[16]));
            E_T_MEM = ((RRX_MEMTable)(results[17]));
            E_T_NAMED_ATR = ((RRXWS_RENDER_ATRTable)(results[18]));
            E_T_PRPTYS = ((RRX_PROPERTIESTable)(results[19]));
            E_T_VAR = ((RRX_VARTable)(results[20]));
        }
        
        /// <summary>
        /// Calls RRXWS_WEBPUBGETF4 with three optional INOUT tables and an integer export. As in
        /// RRXWS_MIME_EXPORT, E_SUBRC takes results[0] and moves each table one slot right, so
        /// request slot i is read back from results[i+1].
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_WEBPUBGETF4", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_WEBPUBGETF4", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_WEBPUBGETF4.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_WEBPUBGETF4")]
        public virtual void RRXWS_WEBPUBGETF4(
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CHAVT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSWEBPUB_S_ATR_F4Table E_T_CHAVT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HTML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref W3HTMLTable E_T_HTML, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSWEBPUB_S_PARAMETERTable I_T_PARAMS) {
            object[] results = null;
            string functionName = "RRXWS_WEBPUBGETF4";
            object[] paramValues = new object[3];
            // I_T_PARAMS is sent last. Because it is INOUT, it is replaced from results[3] after
            // the call, even though its name marks it as an input.
            paramValues[0] = E_T_CHAVT;
            paramValues[1] = E_T_HTML;
            paramValues[2] = I_T_PARAMS;
            // Three values go out but four result slots are read, with the export added in front.
            results = this.SAPInvoke(functionName, paramValues);
            // Unboxing E_SUBRC throws if the slot is null or not a boxed int.
            E_SUBRC = ((int)(results[0]));
            E_T_CHAVT = ((RSWEBPUB_S_ATR_F4Table)(results[1]));
            E_T_HTML = ((W3HTMLTable)(results[2]));
            // This read needs a four-slot result even though only three values were sent.
            I_T_PARAMS = ((RSWEBPUB_S_PARAMETERTable)(results[3]));
        }
        
        /// <summary>
        /// Calls RRXWS_RENDERER_GET with an optional one-character input, three required tables and
        /// a BAPIRET2 structure export. The input drops out of the result and the RETURN structure
        /// is put in front, so the tables keep indices 1 to 3 in both arrays. Compared with
        /// RRXWS_RENDERER_GET_I, there is no E_T_FIXVAL or E_T_RETURN table, and messages come back
        /// in the single RETURN structure.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_RENDERER_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_RENDERER_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_RENDERER_GET.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_RENDERER_GET")]
        public virtual void RRXWS_RENDERER_GET([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_PUBLISHER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=1, Length2=2)] string I_PUBLISHER, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out BAPIRET2 RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTR_DEP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDERER_DEPTable E_T_ATTR_DEP, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATTRIBUTE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_ATTRIBUTETable E_T_ATTRIBUTE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RENDERER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDERERTable E_T_RENDERER) {
            object[] results = null;
            string functionName = "RRXWS_RENDERER_GET";
            object[] paramValues = new object[4];
            // I_PUBLISHER is optional with length 1; a null value goes into the slot as it is.
            paramValues[0] = I_PUBLISHER;
            paramValues[1] = E_T_ATTR_DEP;
            paramValues[2] = E_T_ATTRIBUTE;
            paramValues[3] = E_T_RENDERER;
            results = this.SAPInvoke(functionName, paramValues);
            // RETURN is a single BAPIRET2 structure, not a table; the cast would throw if the slot
            // held a BAPIRET2Table instead.
            RETURN = ((BAPIRET2)(results[0]));
            // E_T_ATTR_DEP goes out at paramValues[1] and comes back at results[1]. The dropped
            // input and the added export cancel each other out, which holds only for this call.
            E_T_ATTR_DEP = ((RRXWS_RENDERER_DEPTable)(results[1]));
            E_T_ATTRIBUTE = ((RRXWS_ATTRIBUTETable)(results[2]));
            E_T_RENDERER = ((RRXWS_RENDERERTable)(results[3]));
        }
        
        /// <summary>
        /// Calls RRXWS_GET_ITEM_TAG with six character inputs, one W3HTML table and a BAPIRET2
        /// structure export. Only I_ITEMID and I_VIEWID are required among the inputs. The result
        /// holds the structure at 0 and the table at 1, so the table sent from paramValues[6] comes
        /// back from results[1].
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_GET_ITEM_TAG", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_GET_ITEM_TAG", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_GET_ITEM_TAG.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_GET_ITEM_TAG")]
        public virtual void RRXWS_GET_ITEM_TAG([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEM_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=20, Length2=40)] string I_ITEM_NAME, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEW_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=40, Length2=80)] string I_VIEW_NAME, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID_ITEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=25, Length2=50)] string I_WBID_ITEM, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID_VIEW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=25, Length2=50)] string I_WBID_VIEW, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_S_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out BAPIRET2 C_S_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HTML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref W3HTMLTable E_T_HTML) {
            object[] results = null;
            string functionName = "RRXWS_GET_ITEM_TAG";
            // Seven slots: six inputs, then E_T_HTML at [6]. C_S_RETURN is out-only and is not
            // sent.
            object[] paramValues = new object[7];
            paramValues[0] = I_ITEM_NAME;
            paramValues[1] = I_ITEMID;
            paramValues[2] = I_VIEW_NAME;
            paramValues[3] = I_VIEWID;
            paramValues[4] = I_WBID_ITEM;
            paramValues[5] = I_WBID_VIEW;
            paramValues[6] = E_T_HTML;
            results = this.SAPInvoke(functionName, paramValues);
            // The structure export comes first in the result, ahead of the table.
            C_S_RETURN = ((BAPIRET2)(results[0]));
            // The single table follows at index 1; reading it from index 0 would fail the cast
            // against BAPIRET2.
            E_T_HTML = ((W3HTMLTable)(results[1]));
        }
        
        /// <summary>
        /// Calls RRXWS_SAVE_ITEM_I with three required ids and three required tables. E_T_RETURN
        /// sits between the ids and the two I_T_ tables because slots follow declaration order. No
        /// export is declared, so the results start directly with the tables: request slots 3, 4
        /// and 5 return at 0, 1 and 2.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_SAVE_ITEM_I", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_SAVE_ITEM_I", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_SAVE_ITEM_I.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_SAVE_ITEM_I")]
        public virtual void RRXWS_SAVE_ITEM_I([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPIRET2Table E_T_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_CUSTOM_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPICONTENTable I_T_CUSTOM_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_NAMED_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDER_ATRTable I_T_NAMED_ATR) {
            object[] results = null;
            string functionName = "RRXWS_SAVE_ITEM_I";
            object[] paramValues = new object[6];
            paramValues[0] = I_ITEMID;
            paramValues[1] = I_VIEWID;
            paramValues[2] = I_WBID;
            // The BAPIRET2Table is sent before the attribute tables. Moving its parameter means
            // moving both its request slot here and its read at results[0].
            paramValues[3] = E_T_RETURN;
            paramValues[4] = I_T_CUSTOM_ATR;
            paramValues[5] = I_T_NAMED_ATR;
            // All three tables are INOUT, so they are all returned, even those whose names mark
            // them as inputs.
            results = this.SAPInvoke(functionName, paramValues);
            // The message table is read first, at results[0], matching its position ahead of the
            // I_T_ tables.
            E_T_RETURN = ((BAPIRET2Table)(results[0]));
            // The caller's I_T_CUSTOM_ATR and I_T_NAMED_ATR references are replaced by whatever
            // the function returns for them, not left as the tables that were passed in.
            I_T_CUSTOM_ATR = ((BAPICONTENTable)(results[1]));
            I_T_NAMED_ATR = ((RRXWS_RENDER_ATRTable)(results[2]));
        }
        
        /// <summary>
        /// Calls RRXWS_WEB_PUB_GET_F4_LIST with one required INOUT table and an integer export. The
        /// table is the only value sent, at paramValues[0], and it comes back at results[1], behind
        /// E_SUBRC.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_WEB_PUB_GET_F4_LIST", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_WEB_PUB_GET_F4_LIST", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_WEB_PUB_GET_F4_LIST.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_WEB_PUB_GET_F4_LIST")]
        public virtual void RRXWS_WEB_PUB_GET_F4_LIST(
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_S_F4_LISTTable C_T_PARAMS) {
            object[] results = null;
            string functionName = "RRXWS_WEB_PUB_GET_F4_LIST";
            // A single slot, because the out int gets none.
            object[] paramValues = new object[1];
            paramValues[0] = C_T_PARAMS;
            results = this.SAPInvoke(functionName, paramValues);
            // A null slot throws NullReferenceException on unboxing, so this method never leaves
            // E_SUBRC silently at zero.
            E_SUBRC = ((int)(results[0]));
            C_T_PARAMS = ((RRXWS_S_F4_LISTTable)(results[1]));
        }
        
        /// <summary>
        /// Calls RRXWS_SAVE_ITEM, which takes the same ids and attribute tables as
        /// RRXWS_SAVE_ITEM_I but returns one BAPIRET2 structure instead of a BAPIRET2Table. Three
        /// required ids and two required tables go out. The structure comes back at results[0] and
        /// the two tables at 1 and 2, although they were sent at request slots 3 and 4.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_SAVE_ITEM", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_SAVE_ITEM", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_SAVE_ITEM.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_SAVE_ITEM")]
        public virtual void RRXWS_SAVE_ITEM([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_S_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out BAPIRET2 C_S_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_CUSTOM_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPICONTENTable I_T_CUSTOM_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_NAMED_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDER_ATRTable I_T_NAMED_ATR) {
            object[] results = null;
            string functionName = "RRXWS_SAVE_ITEM";
            // Five slots: three ids, then the two attribute tables. C_S_RETURN has no slot.
            object[] paramValues = new object[5];
            paramValues[0] = I_ITEMID;
            paramValues[1] = I_VIEWID;
            paramValues[2] = I_WBID;
            paramValues[3] = I_T_CUSTOM_ATR;
            paramValues[4] = I_T_NAMED_ATR;
            // The result gains the structure in front and loses the three ids, an overall offset
            // of minus two for the tables.
            results = this.SAPInvoke(functionName, paramValues);
            // C_S_RETURN is read as one BAPIRET2 structure, not a table.
            C_S_RETURN = ((BAPIRET2)(results[0]));
            I_T_CUSTOM_ATR = ((BAPICONTENTable)(results[1]));
            I_T_NAMED_ATR = ((RRXWS_RENDER_ATRTable)(results[2]));
        }
        
        /// <summary>
        /// Calls RRXWS_SAVE_VIEW with five optional character inputs, two exports (a BAPIRET2
        /// structure and an integer), an optional E_T_MSG table and ten I_T_ tables, all required
        /// except I_T_DRILL. Sixteen values go out and thirteen are read back. The two exports take
        /// results[0] and [1], and the five inputs drop out, so each table's result index is its
        /// request index minus three.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_SAVE_VIEW", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_SAVE_VIEW", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_SAVE_VIEW.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_SAVE_VIEW")]
        public virtual void RRXWS_SAVE_VIEW([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_DESCRIPTION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=60, Length2=120)] string I_DESCRIPTION, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_OVERWRITE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=1, Length2=2)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] string I_OVERWRITE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=40, Length2=80)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] string I_VIEWID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWIDGLOBAL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=30, Length2=60)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] string I_VIEWIDGLOBAL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=25, Length2=50)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] string I_WBID, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="C_S_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out BAPIRET2 C_S_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MSG", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref W3HTMLTable E_T_MSG, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_ATRTable I_T_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_CEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CELTable I_T_CEL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_CON", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CONTable I_T_CON, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_DIM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_DIMTable I_T_DIM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_DRILL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_DRILLTable I_T_DRILL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_FAC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_FACTable I_T_FAC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_HRY_TYPES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_HRY_TYPESTable I_T_HRY_TYPES, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_MEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_MEMTable I_T_MEM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PRPTYS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_PROPERTIESTable I_T_PRPTYS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_VARTable I_T_VAR) {
            object[] results = null;
            string functionName = "RRXWS_SAVE_VIEW";
            // 16 is 5 character inputs plus 11 tables. C_S_RETURN and E_SUBRC are out-only and get
            // no slot.
            object[] paramValues = new object[16];
            paramValues[0] = I_DESCRIPTION;
            // I_OVERWRITE is a one-character field passed as text; this method places no limit on
            // its value.
            paramValues[1] = I_OVERWRITE;
            paramValues[2] = I_VIEWID;
            // I_VIEWIDGLOBAL is declared with length 30, shorter than I_VIEWID's 40.
            paramValues[3] = I_VIEWIDGLOBAL;
            paramValues[4] = I_WBID;
            // E_T_MSG has the same type, W3HTMLTable, as the HTML tables of the item-tag calls. It
            // is the first table slot, at index 5.
            paramValues[5] = E_T_MSG;
            paramValues[6] = I_T_ATR;
            paramValues[7] = I_T_CEL;
            paramValues[8] = I_T_CON;
            paramValues[9] = I_T_DIM;
            // I_T_DRILL has no counterpart among the tables of RRXWS_LOAD_VIEW, which fills every
            // other I_T_ table type used here. Because it is optional, a view loaded there can be
            // saved without it.
            paramValues[10] = I_T_DRILL;
            paramValues[11] = I_T_FAC;
            paramValues[12] = I_T_HRY_TYPES;
            paramValues[13] = I_T_MEM;
            paramValues[14] = I_T_PRPTYS;
            paramValues[15] = I_T_VAR;
            // One call sends all eleven tables and returns them, since each is INOUT.
            results = this.SAPInvoke(functionName, paramValues);
            // The result begins with the two exports in declaration order.
            C_S_RETURN = ((BAPIRET2)(results[0]));
            // E_SUBRC unboxes from results[1]. Both exports must be present and of the right type
            // for the reads that follow to be reached.
            E_SUBRC = ((int)(results[1]));
            // Worked example of the minus-three rule: E_T_MSG, request slot 5, is read from
            // results[2], and I_T_VAR, request slot 15, from results[12].
            E_T_MSG = ((W3HTMLTable)(results[2]));
            I_T_ATR = ((RRX_ATRTable)(results[3]));
            I_T_CEL = ((RRX_CELTable)(results[4]));
            I_T_CON = ((RRX_CONTable)(results[5]));
            I_T_DIM = ((RRX_DIMTable)(results[6]));
            // I_T_DRILL returns at results[7] like the others, even if the caller passed null for
            // this optional table.
            I_T_DRILL = ((RRX_DRILLTable)(results[7]));
            I_T_FAC = ((RRX_FACTable)(results[8]));
            I_T_HRY_TYPES = ((RRX_HRY_TYPESTable)(results[9]));
            I_T_MEM = ((RRX_MEMTable)(results[10]));
            I_T_PRPTYS = ((RRX_PROPERTIESTable)(results[11]));
            I_T_VAR = ((RRX_VARTable)(results[12]));
        }
        
        /// <summary>
        /// Calls RRXWS_WEBPUBGETVH, which combines three required string inputs, an optional
        /// structure input, an optional character input, four exports and four optional tables. Its
        /// tables use RSWEBPUB_T_ATR_F4, RRXW3THTML, BICS_PROV_T_MESSAGE and RSWEBPUB_T_PARAMETER,
        /// which are different types from those RRXWS_WEBPUBGETF4 declares for its E_T_CHAVT,
        /// E_T_HTML and I_T_PARAMS.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_WEBPUBGETVH", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_WEBPUBGETVH", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_WEBPUBGETVH.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_WEBPUBGETVH")]
        public virtual void RRXWS_WEBPUBGETVH([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_CONTEXTXML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Direction=SAP.Connector.RFCINOUT.IN, Optional=false)] string I_CONTEXTXML, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJECTXML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Direction=SAP.Connector.RFCINOUT.IN, Optional=false)] string I_OBJECTXML, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_PARAMMETADATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.IN, Optional=true)] RSZWMD_X_ITEMPARAM I_PARAMMETADATA, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_PARAMXPATH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Direction=SAP.Connector.RFCINOUT.IN, Optional=false)] string I_PARAMXPATH, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_TMPLID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=30, Length2=60)] string I_TMPLID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=1, Length2=2)] out string E_MAX_MESSAGE_TYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_MESSAGES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out string E_MESSAGES, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_RESULT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out string E_RESULT, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] out int E_SUBRC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CHAVT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSWEBPUB_T_ATR_F4 E_T_CHAVT, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HTML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXW3THTML E_T_HTML, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BICS_PROV_T_MESSAGE E_T_MESSAGE, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="I_T_PARAMS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RSWEBPUB_T_PARAMETER I_T_PARAMS) {
            object[] results = null;
            string functionName = "RRXWS_WEBPUBGETVH";
            // 9 is 5 inputs plus 4 tables. The four exports have no request slot.
            object[] paramValues = new object[9];
            // I_CONTEXTXML, I_OBJECTXML and I_PARAMXPATH are RFCTYPE_STRING with no declared
            // length, unlike the fixed-length character fields elsewhere in the class.
            paramValues[0] = I_CONTEXTXML;
            paramValues[1] = I_OBJECTXML;
            // I_PARAMMETADATA is a structure passed as one object in one slot. It is input-only,
            // so it is not read back.
            paramValues[2] = I_PARAMMETADATA;
            paramValues[3] = I_PARAMXPATH;
            paramValues[4] = I_TMPLID;
            paramValues[5] = E_T_CHAVT;
            paramValues[6] = E_T_HTML;
            paramValues[7] = E_T_MESSAGE;
            paramValues[8] = I_T_PARAMS;
            // Eight result slots are read: four exports, then the four tables.
            results = this.SAPInvoke(functionName, paramValues);
            // Exports come first in declaration order: E_MAX_MESSAGE_TYPE, E_MESSAGES and E_RESULT
            // as strings, then E_SUBRC at index 3. A string cast lets a null slot through.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_MESSAGES = ((string)(results[1]));
            E_RESULT = ((string)(results[2]));
            // Unlike the three string exports before it, this unboxing throws on a null slot.
            E_SUBRC = ((int)(results[3]));
            // Tables start at results[4], so request slot i maps to results[i-1]: E_T_CHAVT goes
            // from slot 5 to 4, and I_T_PARAMS from slot 8 to 7.
            E_T_CHAVT = ((RSWEBPUB_T_ATR_F4)(results[4]));
            E_T_HTML = ((RRXW3THTML)(results[5]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[6]));
            I_T_PARAMS = ((RSWEBPUB_T_PARAMETER)(results[7]));
        }
        
        /// <summary>
        /// Calls RRXWS_LOAD_VIEW with three optional character inputs, a BAPIRET2 structure export
        /// and nine required tables. It reads back the structure at results[0] and the tables at 1
        /// to 9. The nine tables have the same types as the matching I_T_ parameters of
        /// RRXWS_SAVE_VIEW, which also takes I_T_DRILL and E_T_MSG.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_LOAD_VIEW", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_LOAD_VIEW", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_LOAD_VIEW.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_LOAD_VIEW")]
        public virtual void RRXWS_LOAD_VIEW([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=1, Length2=2)] string I_OBJVERS, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=25, Length2=50)] string I_WBID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_S_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out BAPIRET2 C_S_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_ATRTable E_T_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CEL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CELTable E_T_CEL, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CON", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_CONTable E_T_CON, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_DIM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_DIMTable E_T_DIM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FAC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_FACTable E_T_FAC, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_HRY_TYPES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_HRY_TYPESTable E_T_HRY_TYPES, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MEM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_MEMTable E_T_MEM, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_PRPTYS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_PROPERTIESTable E_T_PRPTYS, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_VAR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=false)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRX_VARTable E_T_VAR) {
            object[] results = null;
            string functionName = "RRXWS_LOAD_VIEW";
            // 12 is 3 inputs plus 9 tables.
            object[] paramValues = new object[12];
            // All three inputs are optional and are sent as given, null included.
            paramValues[0] = I_OBJVERS;
            paramValues[1] = I_VIEWID;
            paramValues[2] = I_WBID;
            // The tables follow from slot 3 on, in declaration order; the reads below depend on
            // that order.
            paramValues[3] = E_T_ATR;
            paramValues[4] = E_T_CEL;
            paramValues[5] = E_T_CON;
            paramValues[6] = E_T_DIM;
            paramValues[7] = E_T_FAC;
            paramValues[8] = E_T_HRY_TYPES;
            paramValues[9] = E_T_MEM;
            paramValues[10] = E_T_PRPTYS;
            paramValues[11] = E_T_VAR;
            // Every table comes back because each is INOUT, so each caller reference below is
            // replaced.
            results = this.SAPInvoke(functionName, paramValues);
            // The structure export is read first.
            C_S_RETURN = ((BAPIRET2)(results[0]));
            // Worked example of the minus-two rule: E_T_ATR leaves at slot 3 and returns at
            // results[1], and E_T_VAR leaves at slot 11 and returns at results[9].
            E_T_ATR = ((RRX_ATRTable)(results[1]));
            E_T_CEL = ((RRX_CELTable)(results[2]));
            E_T_CON = ((RRX_CONTable)(results[3]));
            E_T_DIM = ((RRX_DIMTable)(results[4]));
            E_T_FAC = ((RRX_FACTable)(results[5]));
            E_T_HRY_TYPES = ((RRX_HRY_TYPESTable)(results[6]));
            E_T_MEM = ((RRX_MEMTable)(results[7]));
            E_T_PRPTYS = ((RRX_PROPERTIESTable)(results[8]));
            E_T_VAR = ((RRX_VARTable)(results[9]));
        }
        
        /// <summary>
        /// Calls RRXWS_PUBLISH_OBJECT with five required character inputs and one integer export.
        /// No tables are involved, so nothing the caller passes is replaced, and results[0] is the
        /// only value read back.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_PUBLISH_OBJECT", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_PUBLISH_OBJECT", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_PUBLISH_OBJECT.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_PUBLISH_OBJECT")]
        public virtual void RRXWS_PUBLISH_OBJECT([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_EXTMODUL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=40, Length2=80)] string I_EXTMODUL, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITSTYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=1, Length2=2)] string I_ITSTYPE, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_MODULPOOL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_MODULPOOL, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_SERVICE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=14, Length2=28)] string I_SERVICE, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_THEME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=2, Length2=4)] string I_THEME, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true, Length=4, Length2=4)] [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] out int E_RETURN) {
            object[] results = null;
            string functionName = "RRXWS_PUBLISH_OBJECT";
            // Five slots, one per input, in declaration order. The declared lengths are 40, 1, 20,
            // 14 and 2.
            object[] paramValues = new object[5];
            paramValues[0] = I_EXTMODUL;
            paramValues[1] = I_ITSTYPE;
            paramValues[2] = I_MODULPOOL;
            paramValues[3] = I_SERVICE;
            paramValues[4] = I_THEME;
            // Results are expected to hold just the export, since none of the inputs is INOUT.
            results = this.SAPInvoke(functionName, paramValues);
            // E_RETURN is an int, unlike the BAPIRET2 structures named RETURN or C_S_RETURN
            // elsewhere. The unboxing throws if the slot is null or not a boxed int.
            E_RETURN = ((int)(results[0]));
        }
        
        /// <summary>
        /// Calls RRXWS_LOAD_ITEM with five character inputs, of which only I_ITEMID and I_WBID are
        /// required, a BAPIRET2 structure export and two optional tables. Compared with
        /// RRXWS_LOAD_ITEM_I, it adds I_OBJVERS and I_PUBLISHER, makes I_VIEWID optional, and
        /// returns C_S_RETURN instead of an E_T_RETURN table.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RRXWS_LOAD_ITEM", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RRXWS_LOAD_ITEM", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RRXWS_LOAD_ITEM.Response")]
        [SAP.Connector.RfcMethodAttribute(AbapName = "RRXWS_LOAD_ITEM")]
        public virtual void RRXWS_LOAD_ITEM([System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_ITEMID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=20, Length2=40)] string I_ITEMID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_OBJVERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=1, Length2=2)] string I_OBJVERS, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_PUBLISHER", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=1, Length2=2)] string I_PUBLISHER, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_VIEWID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=true, Length=40, Length2=80)] string I_VIEWID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="I_WBID", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Direction=SAP.Connector.RFCINOUT.IN, Optional=false, Length=25, Length2=50)] string I_WBID, 
                    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] [SAP.Connector.RfcParameterAttribute(AbapName="C_S_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRUCTURE, Direction=SAP.Connector.RFCINOUT.OUT, Optional=true)] out BAPIRET2 C_S_RETURN, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_CUSTOM_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref BAPICONTENTable E_T_CUSTOM_ATR, 
                    [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RENDER_ATR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Direction=SAP.Connector.RFCINOUT.INOUT, Optional=true)] [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified), System.Xml.Serialization.XmlArrayItemAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)] 
                    ref RRXWS_RENDER_ATRTable E_T_RENDER_ATR) {
            object[] results = null;
            string functionName = "RRXWS_LOAD_ITEM";
            // 7 is 5 inputs plus 2 tables. C_S_RETURN gets no slot.
            object[] paramValues = new object[7];
            paramValues[0] = I_ITEMID;
            paramValues[1] = I_OBJVERS;
            paramValues[2] = I_PUBLISHER;
            paramValues[3] = I_VIEWID;
            paramValues[4] = I_WBID;
            // The two tables take the last request slots, 5 and 6.
            paramValues[5] = E_T_CUSTOM_ATR;
            paramValues[6] = E_T_RENDER_ATR;
            // The result puts the structure export in front of the two tables.
            results = this.SAPInvoke(functionName, paramValues);
            // The offset here is minus four: C_S_RETURN is at 0, and the tables from request slots
            // 5 and 6 come back at 1 and 2.
            C_S_RETURN = ((BAPIRET2)(results[0]));
            E_T_CUSTOM_ATR = ((BAPICONTENTable)(results[1]));
            E_T_RENDER_ATR = ((RRXWS_RENDER_ATRTable)(results[2]));
        }
    }
}
