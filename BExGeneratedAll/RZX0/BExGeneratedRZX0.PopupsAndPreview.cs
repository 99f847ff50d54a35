/*
 * Wraps six remote function modules as typed methods on a partial client class, and each follows
 * the same pattern. The IN and INOUT arguments are packed into an object array in declaration
 * order and passed, with the function's ABAP name, to the inherited SAPInvoke. The returned array
 * is then unpacked by index into the out and ref parameters. The shown methods touch no fields of
 * their own, so any state between calls lives in the base client. Each parameter is described
 * twice: once for XML serialization, and once for RFC typing with its direction, length and
 * whether it is optional.
 */
using System;
using System.Xml.Serialization;
using System.Web.Services.Protocols;
using System.Web.Services;
using SAP.Connector;
namespace dramevel.bi.et.Communication.RZX0
{
    public partial class BExGeneratedRZX0: SAP.Connector.SAPClient
    {
        
        /// <summary>
        /// Sends up to four component identifiers plus a timestamp, and gets back E_FORCE_RELOAD,
        /// E_SUBRC and E_TIMESTAMP. Only I_TIMESTAMP is marked non-optional, so the four
        /// identifiers may be left out. For every CHAR parameter here Length2 is twice Length (for
        /// example 30 and 60 for I_COMPID), while the INT return code uses 4 and 4.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_COMPONENT_TIMESTAMP_CHK", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_COMPONENT_TIMESTAMP_CHK", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_COMPONENT_TIMESTAMP_CHK.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_COMPONENT_TIMESTAMP_CHK")]
        public virtual void RSZ_X_COMPONENT_TIMESTAMP_CHK([XmlElement("I_--5fCOMPID", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_COMPID", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = true)] string I_COMPID, 
                    [XmlElement("I_--5fCOMPUID", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_COMPUID", Direction=RFCINOUT.IN, Length = 25, Length2 = 50, Optional = true)] string I_COMPUID, 
                    [XmlElement("I_--5fGENUNIID", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_GENUNIID", Direction=RFCINOUT.IN, Length = 25, Length2 = 50, Optional = true)] string I_GENUNIID, 
                    [XmlElement("I_--5fOBJVERS", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_OBJVERS", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_OBJVERS, 
                    [XmlElement("I_--5fTIMESTAMP", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_TIMESTAMP", Direction=RFCINOUT.IN, Length = 19, Length2 = 38, Optional = false)] string I_TIMESTAMP, 
                    [XmlElement("E_--5fFORCE_--5fRELOAD", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_FORCE_RELOAD", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true)] out string E_FORCE_RELOAD, 
                    [XmlElement("E_--5fSUBRC", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true)] out System.Int32 E_SUBRC, 
                    [XmlElement("E_--5fTIMESTAMP", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TIMESTAMP", Direction=RFCINOUT.OUT, Length = 19, Length2 = 38, Optional = true)] out string E_TIMESTAMP)
        {
            // Only the five IN values go into the request array, in the order they are declared;
            // the three out parameters have no input value and are not sent. If SAPInvoke throws,
            // the exception leaves this method before any out parameter is assigned.
            object[] results = this.SAPInvoke("RSZ_X_COMPONENT_TIMESTAMP_CHK", new object[] {
                        I_COMPID,
                        I_COMPUID,
                        I_GENUNIID,
                        I_OBJVERS,
                        I_TIMESTAMP});
            // Results are read by position: indices 0 to 2 match the OUT parameters in their
            // declared order. Adding or reordering an OUT parameter therefore means shifting these
            // indices too.
            E_FORCE_RELOAD = ((string)(results[0]));
            // Unboxing to int throws NullReferenceException if the slot holds null, and
            // InvalidCastException if it holds a boxed value of another type. A missing return
            // code fails here rather than becoming zero.
            E_SUBRC = ((int)(results[1]));
            // E_TIMESTAMP is declared with the same 19-character length as I_TIMESTAMP, so a value
            // returned here has the size that I_TIMESTAMP expects on a later call.
            E_TIMESTAMP = ((string)(results[2]));
        }
        
        /// <summary>
        /// Takes optional I_CTTNM and I_TCUR values and returns six outputs: a cancel flag, E_CTTNM
        /// and E_TCUR each paired with a 60-character text, and a return code. Here the RFC
        /// attribute comes before the XmlElement attribute; attribute order does not change
        /// behaviour.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_CTT_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_CTT_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_CTT_POPUP_GET.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_CTT_POPUP_GET")]
        public virtual void RSZ_X_CTT_POPUP_GET([RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_CTTNM", Direction=RFCINOUT.IN, Length = 10, Length2 = 20, Optional = true), XmlElement("I_--5fCTTNM", IsNullable=false, Namespace="")] string I_CTTNM, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_TCUR", Direction=RFCINOUT.IN, Length = 5, Length2 = 10, Optional = true), XmlElement("I_--5fTCUR", IsNullable=false, Namespace="")] string I_TCUR, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_CANCELED", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true), XmlElement("E_--5fCANCELED", IsNullable=false, Namespace="")] out string E_CANCELED, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_CTTNM", Direction=RFCINOUT.OUT, Length = 10, Length2 = 20, Optional = true), XmlElement("E_--5fCTTNM", IsNullable=false, Namespace="")] out string E_CTTNM, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_CTTNM_TXT", Direction=RFCINOUT.OUT, Length = 60, Length2 = 120, Optional = true), XmlElement("E_--5fCTTNM_--5fTXT", IsNullable=false, Namespace="")] out string E_CTTNM_TXT, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true), XmlElement("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TCUR", Direction=RFCINOUT.OUT, Length = 5, Length2 = 10, Optional = true), XmlElement("E_--5fTCUR", IsNullable=false, Namespace="")] out string E_TCUR, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TCUR_TXT", Direction=RFCINOUT.OUT, Length = 60, Length2 = 120, Optional = true), XmlElement("E_--5fTCUR_--5fTXT", IsNullable=false, Namespace="")] out string E_TCUR_TXT)
        {
            // Two IN values are sent. The six results come back in the order E_CANCELED, E_CTTNM,
            // E_CTTNM_TXT, E_SUBRC, E_TCUR, E_TCUR_TXT, which is the declaration order of the out
            // parameters and is not grouped by type.
            object[] results = this.SAPInvoke("RSZ_X_CTT_POPUP_GET", new object[] {
                        I_CTTNM,
                        I_TCUR});
            // A null in any string slot is passed on as null rather than as an empty string, since
            // the cast only converts the reference.
            E_CANCELED = ((string)(results[0]));
            E_CTTNM = ((string)(results[1]));
            E_CTTNM_TXT = ((string)(results[2]));
            // E_SUBRC is read from index 3 because it is the fourth out parameter declared. The
            // string casts around it accept null, but this int cast does not.
            E_SUBRC = ((int)(results[3]));
            E_TCUR = ((string)(results[4]));
            E_TCUR_TXT = ((string)(results[5]));
        }
        
        /// <summary>
        /// Both inputs are optional. I_INFOCUBE is sent but has no matching output, while I_IOBJNM
        /// is mirrored by E_IOBJNM of the same 30-character length. That value is returned together
        /// with a cancel flag, a return code and a 60-character text.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_CHAR_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_CHAR_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_CHAR_POPUP_GET.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_CHAR_POPUP_GET")]
        public virtual void RSZ_X_CHAR_POPUP_GET([XmlElement("I_--5fINFOCUBE", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_INFOCUBE", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = true)] string I_INFOCUBE, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_IOBJNM", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = true), XmlElement("I_--5fIOBJNM", IsNullable=false, Namespace="")] string I_IOBJNM, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_CANCELED", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true), XmlElement("E_--5fCANCELED", IsNullable=false, Namespace="")] out string E_CANCELED, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_IOBJNM", Direction=RFCINOUT.OUT, Length = 30, Length2 = 60, Optional = true), XmlElement("E_--5fIOBJNM", IsNullable=false, Namespace="")] out string E_IOBJNM, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true), XmlElement("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TXTLG", Direction=RFCINOUT.OUT, Length = 60, Length2 = 120, Optional = true), XmlElement("E_--5fTXTLG", IsNullable=false, Namespace="")] out string E_TXTLG)
        {
            // The request and result arrays stay in step with the declarations: two inputs at
            // positions 0 and 1, and four outputs read from indices 0 to 3.
            object[] results = this.SAPInvoke("RSZ_X_CHAR_POPUP_GET", new object[] {
                        I_INFOCUBE,
                        I_IOBJNM});
            // As in the other popup calls, E_CANCELED is the first result slot, ahead of the
            // selected value.
            E_CANCELED = ((string)(results[0]));
            E_IOBJNM = ((string)(results[1]));
            E_SUBRC = ((int)(results[2]));
            E_TXTLG = ((string)(results[3]));
        }
        
        /// <summary>
        /// The widest call in this class: five scalar inputs (of which I_IOBJNM and I_MEMBER_EXT
        /// are required), five scalar outputs and three table parameters passed by ref. The tables
        /// are INOUT even where the name starts with E_ or I_, so whatever E_T_PARAMS holds on
        /// entry is sent as well. I_SELTP is typed RFCTYPE_NUM with length 1 but is carried as a C#
        /// string.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_MEMBER_TEXT_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_MEMBER_TEXT_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_MEMBER_TEXT_GET.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_MEMBER_TEXT_GET")]
        public virtual void RSZ_X_MEMBER_TEXT_GET([XmlElement("I_--5fCHECK_--5fEXISTANCE", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_CHECK_EXISTANCE", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_CHECK_EXISTANCE, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_IOBJNM", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = false), XmlElement("I_--5fIOBJNM", IsNullable=false, Namespace="")] string I_IOBJNM, 
                    [XmlElement("I_--5fLANGU", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_LANGU", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_LANGU, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_MEMBER_EXT", Direction=RFCINOUT.IN, Length = 70, Length2 = 140, Optional = false), XmlElement("I_--5fMEMBER_--5fEXT", IsNullable=false, Namespace="")] string I_MEMBER_EXT, 
                    [XmlElement("I_--5fSELTP", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_NUM, AbapName = "I_SELTP", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_SELTP, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_MEMBER_EXT", Direction=RFCINOUT.OUT, Length = 70, Length2 = 140, Optional = true), XmlElement("E_--5fMEMBER_--5fEXT", IsNullable=false, Namespace="")] out string E_MEMBER_EXT, 
                    [XmlElement("E_--5fMEMBER_--5fINT", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_MEMBER_INT", Direction=RFCINOUT.OUT, Length = 60, Length2 = 120, Optional = true)] out string E_MEMBER_INT, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true), XmlElement("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, 
                    [XmlElement("E_--5fTXTLG", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TXTLG", Direction=RFCINOUT.OUT, Length = 60, Length2 = 120, Optional = true)] out string E_TXTLG, 
                    [XmlElement("E_--5fTXTSH", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_TXTSH", Direction=RFCINOUT.OUT, Length = 20, Length2 = 40, Optional = true)] out string E_TXTSH, 
                    [XmlArray("C_--5fT_--5fDEP", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "C_T_DEP", Direction=RFCINOUT.INOUT, Optional = true)] ref RSRDEPTable C_T_DEP, 
                    [XmlArray("E_--5fT_--5fPARAMS", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "E_T_PARAMS", Direction=RFCINOUT.INOUT, Optional = true)] ref RSZX_EPAR_MEMBER_TEXT_GETTable E_T_PARAMS, 
                    [XmlArray("I_--5fT_--5fPARAMS", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "I_T_PARAMS", Direction=RFCINOUT.INOUT, Optional = true)] ref RSZX_IPAR_MEMBER_TEXT_GETTable I_T_PARAMS)
        {
            // The request array holds the five scalar inputs followed by the three tables, each
            // group in declaration order; the out parameters are not part of it. A null table
            // reference is placed into the array as it is.
            object[] results = this.SAPInvoke("RSZ_X_MEMBER_TEXT_GET", new object[] {
                        I_CHECK_EXISTANCE,
                        I_IOBJNM,
                        I_LANGU,
                        I_MEMBER_EXT,
                        I_SELTP,
                        C_T_DEP,
                        E_T_PARAMS,
                        I_T_PARAMS});
            // Results begin with the five scalar outputs at indices 0 to 4, followed by the three
            // tables at 5 to 7, matching the order in which the out and ref parameters are
            // declared.
            E_MEMBER_EXT = ((string)(results[0]));
            E_MEMBER_INT = ((string)(results[1]));
            E_SUBRC = ((int)(results[2]));
            E_TXTLG = ((string)(results[3]));
            E_TXTSH = ((string)(results[4]));
            // Each ref table is overwritten with the object returned at its index. The caller's
            // variable therefore ends up referring to whatever SAPInvoke returned, not necessarily
            // the instance passed in. Code that kept its own reference to the old table should
            // read the parameter again.
            C_T_DEP = ((RSRDEPTable)(results[5]));
            E_T_PARAMS = ((RSZX_EPAR_MEMBER_TEXT_GETTable)(results[6]));
            // I_T_PARAMS is reassigned too, despite its input-style name, because it is declared
            // INOUT like the other two tables.
            I_T_PARAMS = ((RSZX_IPAR_MEMBER_TEXT_GETTable)(results[7]));
        }
        
        /// <summary>
        /// Requires I_COMPUID and all three result tables; only I_OBJVERS is optional. The three
        /// tables share the type RSZ_X_TREECONTENTTable and differ only in their RFC and XML names.
        /// Swapping two of them at a call site therefore compiles without error, but would mix up
        /// the aggregated, column and row data.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_QUERY_PREVIEW_TABLES_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_QUERY_PREVIEW_TABLES_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_QUERY_PREVIEW_TABLES_GET.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_QUERY_PREVIEW_TABLES_GET")]
        public virtual void RSZ_X_QUERY_PREVIEW_TABLES_GET([XmlElement("I_--5fCOMPUID", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_COMPUID", Direction=RFCINOUT.IN, Length = 25, Length2 = 50, Optional = false)] string I_COMPUID, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_OBJVERS", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true), XmlElement("I_--5fOBJVERS", IsNullable=false, Namespace="")] string I_OBJVERS, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true), XmlElement("E_--5fSUBRC", IsNullable=false, Namespace="")] out System.Int32 E_SUBRC, 
                    [XmlArray("E_--5fT_--5fAGGREGATED", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "E_T_AGGREGATED", Direction=RFCINOUT.INOUT, Optional = false)] ref RSZ_X_TREECONTENTTable E_T_AGGREGATED, 
                    [XmlArray("E_--5fT_--5fCOLUMNS", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "E_T_COLUMNS", Direction=RFCINOUT.INOUT, Optional = false)] ref RSZ_X_TREECONTENTTable E_T_COLUMNS, 
                    [XmlArray("E_--5fT_--5fROWS", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "E_T_ROWS", Direction=RFCINOUT.INOUT, Optional = false)] ref RSZ_X_TREECONTENTTable E_T_ROWS)
        {
            // The tables are sent in the order E_T_AGGREGATED, E_T_COLUMNS, E_T_ROWS after the two
            // inputs. E_SUBRC, the only OUT parameter, is not sent.
            object[] results = this.SAPInvoke("RSZ_X_QUERY_PREVIEW_TABLES_GET", new object[] {
                        I_COMPUID,
                        I_OBJVERS,
                        E_T_AGGREGATED,
                        E_T_COLUMNS,
                        E_T_ROWS});
            // Index 0 holds the return code and indices 1 to 3 hold the tables in declared order.
            // For example, E_T_ROWS, the third table, is read from index 3, not from 2 or 4.
            E_SUBRC = ((int)(results[0]));
            E_T_AGGREGATED = ((RSZ_X_TREECONTENTTable)(results[1]));
            E_T_COLUMNS = ((RSZ_X_TREECONTENTTable)(results[2]));
            E_T_ROWS = ((RSZ_X_TREECONTENTTable)(results[3]));
        }
        
        /// <summary>
        /// Takes eight scalar inputs, of which only I_IOBJNM is required, plus the optional C_T_DEP
        /// table and the required E_T_NODET table. I_DATE is typed RFCTYPE_DATE with length 8 but
        /// is passed as a plain string, so this code does not check its format. The
        /// single-character inputs and outputs are likewise passed through unchecked.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RSZ_X_HRCHY_NODE_POPUP_GET", RequestNamespace="urn:sap-com:document:sap:rfc:functions", RequestElementName="RSZ_X_HRCHY_NODE_POPUP_GET", ResponseNamespace="urn:sap-com:document:sap:rfc:functions", ResponseElementName="RSZ_X_HRCHY_NODE_POPUP_GET.Response")]
        [RfcMethodAttribute(AbapName = "RSZ_X_HRCHY_NODE_POPUP_GET")]
        public virtual void RSZ_X_HRCHY_NODE_POPUP_GET([RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_DATE, AbapName = "I_DATE", Direction=RFCINOUT.IN, Length = 8, Length2 = 16, Optional = true), XmlElement("I_--5fDATE", IsNullable=false, Namespace="")] string I_DATE, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_HIENM", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = true), XmlElement("I_--5fHIENM", IsNullable=false, Namespace="")] string I_HIENM, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_INFOCUBE", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = true), XmlElement("I_--5fINFOCUBE", IsNullable=false, Namespace="")] string I_INFOCUBE, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_IOBJNM", Direction=RFCINOUT.IN, Length = 30, Length2 = 60, Optional = false), XmlElement("I_--5fIOBJNM", IsNullable=false, Namespace="")] string I_IOBJNM, 
                    [XmlElement("I_--5fMOSTRECENT", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_MOSTRECENT", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_MOSTRECENT, 
                    [XmlElement("I_--5fNODE", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_NODE", Direction=RFCINOUT.IN, Length = 70, Length2 = 140, Optional = true)] string I_NODE, 
                    [XmlElement("I_--5fREAD_--5fALL_--5fVALUES", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_READ_ALL_VALUES", Direction=RFCINOUT.IN, Length = 1, Length2 = 2, Optional = true)] string I_READ_ALL_VALUES, 
                    [XmlElement("I_--5fVERSION", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "I_VERSION", Direction=RFCINOUT.IN, Length = 3, Length2 = 6, Optional = true)] string I_VERSION, 
                    [RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_CANCELED", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true), XmlElement("E_--5fCANCELED", IsNullable=false, Namespace="")] out string E_CANCELED, 
                    [XmlElement("E_--5fMORE_--5fVALUES_--5fEXIST", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_MORE_VALUES_EXIST", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true)] out string E_MORE_VALUES_EXIST, 
                    [XmlElement("E_--5fNO_--5fF4_--5fAVAILABLE", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_CHAR, AbapName = "E_NO_F4_AVAILABLE", Direction=RFCINOUT.OUT, Length = 1, Length2 = 2, Optional = true)] out string E_NO_F4_AVAILABLE, 
                    [XmlElement("E_--5fSUBRC", IsNullable=false, Namespace=""), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_INT, AbapName = "E_SUBRC", Direction=RFCINOUT.OUT, Length = 4, Length2 = 4, Optional = true)] out System.Int32 E_SUBRC, 
                    [XmlArray("C_--5fT_--5fDEP", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "C_T_DEP", Direction=RFCINOUT.INOUT, Optional = true)] ref RSRDEPTable C_T_DEP, 
                    [XmlArray("E_--5fT_--5fNODET", IsNullable=false, Namespace=""), XmlArrayItem("item", IsNullable=false), RfcParameterAttribute(RfcType = RFCTYPE.RFCTYPE_ITAB, AbapName = "E_T_NODET", Direction=RFCINOUT.INOUT, Optional = false)] ref RSZ_X_NODETTable E_T_NODET)
        {
            // The request has ten entries: the eight scalars in declared order, then C_T_DEP and
            // E_T_NODET. The four scalar outputs are not sent.
            object[] results = this.SAPInvoke("RSZ_X_HRCHY_NODE_POPUP_GET", new object[] {
                        I_DATE,
                        I_HIENM,
                        I_INFOCUBE,
                        I_IOBJNM,
                        I_MOSTRECENT,
                        I_NODE,
                        I_READ_ALL_VALUES,
                        I_VERSION,
                        C_T_DEP,
                        E_T_NODET});
            // The four scalar outputs occupy indices 0 to 3. E_SUBRC is the last of them because
            // it is declared after the three single-character flags.
            E_CANCELED = ((string)(results[0]));
            E_MORE_VALUES_EXIST = ((string)(results[1]));
            E_NO_F4_AVAILABLE = ((string)(results[2]));
            E_SUBRC = ((int)(results[3]));
            // C_T_DEP has the same RSRDEPTable type as in RSZ_X_MEMBER_TEXT_GET, so a table
            // returned by one call can be passed by ref into the other. In both methods the
            // caller's variable is replaced by the returned object.
            C_T_DEP = ((RSRDEPTable)(results[4]));
            E_T_NODET = ((RSZ_X_NODETTable)(results[5]));
        }
    }
}
