/*
 * Wraps two remote functions as C# methods and defines the row and table types that one of them
 * needs. Each method packs its IN and INOUT arguments into one object array in parameter order and
 * hands it, with the ABAP function name, to SAPInvoke. It then copies the returned array back into
 * its out and ref parameters by position. The casts expect the OUT-only scalars first in the
 * results, followed by the tables in the order they were sent. RSBEXTR_T_TLOGO_TRANS is the table
 * type for the transport object list, and its rows are RSBEXTR_S_TLOGO_TRANS.
 */
namespace dramevel.bi.et.Communication.RSWAD {
    
    /// <summary>
    /// The function group with the release and version in the static metadata call and the transport
    /// check of BEx objects.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSWAD_2 : BExGeneratedRSWAD {
        
        /// <summary>
        /// Sends seven input values and nine tables, and gets back nine scalar outputs followed by
        /// the nine tables. The AbapName on this attribute and the string passed to SAPInvoke name
        /// the same remote function, so they must be changed together. The tables are ref
        /// parameters because their contents are sent as well as returned. Each caller's variable
        /// is then replaced by the object read from results rather than filled in place.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSWAD_STATIC_METADATA_IO")]
        public virtual void RSWAD_STATIC_METADATA_IO([SAP.Connector.RfcParameterAttribute(AbapName="I_FEDIR_ROOT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_FEDIR_ROOT, [SAP.Connector.RfcParameterAttribute(AbapName="I_LANGPREF", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_LANGPREF, [SAP.Connector.RfcParameterAttribute(AbapName="I_MDDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] byte[] I_MDDATA, [SAP.Connector.RfcParameterAttribute(AbapName="I_RELEASE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_RELEASE, [SAP.Connector.RfcParameterAttribute(AbapName="I_REQUESTSTRING", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_REQUESTSTRING, [SAP.Connector.RfcParameterAttribute(AbapName="I_TIMESTAMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_TIMESTAMP, [SAP.Connector.RfcParameterAttribute(AbapName="I_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_MDDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_XSTRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out byte[] E_MDDATA, [SAP.Connector.RfcParameterAttribute(AbapName="E_MDDATALEN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_MDDATALEN, [SAP.Connector.RfcParameterAttribute(AbapName="E_MDSTRING", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MDSTRING, [SAP.Connector.RfcParameterAttribute(AbapName="E_MDTEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MDTEXT, [SAP.Connector.RfcParameterAttribute(AbapName="E_MDXML", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MDXML, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="E_TIMESTAMP", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_TIMESTAMP, [SAP.Connector.RfcParameterAttribute(AbapName="E_VERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_VERSION, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_MDDATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref TBL4096Table C_T_MDDATA, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FIXVAL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRXW1_FIXVALTable E_T_FIXVAL, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZWMD_TX_MIME E_T_MIME, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RETURN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BAPIRET2Table E_T_RETURN, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_SMIME_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRXW3THTML E_T_SMIME_DATA, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_SMIME_ENTRIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZWMD_TX_MIME E_T_SMIME_ENTRIES, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_XMIME_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZW_T_BLOBDATA E_T_XMIME_DATA, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_XMIME_ENTRIES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSZWMD_TX_MIME E_T_XMIME_ENTRIES) {
            // The array holds the seven inputs in declaration order, then the nine tables. C#
            // forbids reading an out parameter before it is assigned, so the OUT scalars cannot
            // appear here.
            object[] results = this.SAPInvoke("RSWAD_STATIC_METADATA_IO", new object[] {
                        I_FEDIR_ROOT,
                        I_LANGPREF,
                        I_MDDATA,
                        I_RELEASE,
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
            // Indices 0 to 8 hold the nine OUT scalars in the order they are declared. Each cast
            // depends on that order, and a string or byte[] cast lets a null through unchanged.
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_MDDATA = ((byte[])(results[1]));
            // Unboxing to int throws if results[2] is null or holds a boxed value of another type,
            // unlike the reference casts around it; the same holds for E_SUBRC at index 6.
            E_MDDATALEN = ((int)(results[2]));
            E_MDSTRING = ((string)(results[3]));
            E_MDTEXT = ((string)(results[4]));
            E_MDXML = ((string)(results[5]));
            E_SUBRC = ((int)(results[6]));
            E_TIMESTAMP = ((string)(results[7]));
            E_VERSION = ((string)(results[8]));
            // The tables follow at indices 9 to 17 in the order they were sent. C_T_MDDATA went
            // out at array position 7 and comes back at results[9], because the nine scalars come
            // first.
            C_T_MDDATA = ((TBL4096Table)(results[9]));
            E_T_FIXVAL = ((RRXW1_FIXVALTable)(results[10]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[11]));
            E_T_MIME = ((RSZWMD_TX_MIME)(results[12]));
            E_T_RETURN = ((BAPIRET2Table)(results[13]));
            E_T_SMIME_DATA = ((RRXW3THTML)(results[14]));
            // E_T_MIME, E_T_SMIME_ENTRIES and E_T_XMIME_ENTRIES share the type RSZWMD_TX_MIME.
            // Swapping their indices 12, 15 and 17 would still cast without error and would mix
            // the three tables up.
            E_T_SMIME_ENTRIES = ((RSZWMD_TX_MIME)(results[15]));
            E_T_XMIME_DATA = ((RSZW_T_BLOBDATA)(results[16]));
            E_T_XMIME_ENTRIES = ((RSZWMD_TX_MIME)(results[17]));
        }
        
        /// <summary>
        /// Sends one flag and two tables, and gets back four scalars followed by the same two
        /// tables. C_T_TRANSPORT_OBJECTS carries RSBEXTR_S_TLOGO_TRANS rows in both directions.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSBEXTR_CHECK_OBJECTS")]
        public virtual void RSBEXTR_CHECK_OBJECTS([SAP.Connector.RfcParameterAttribute(AbapName="I_SIMULATE_WRITE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_SIMULATE_WRITE, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MESSAGE_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_MAX_MESSAGE_TYPE, [SAP.Connector.RfcParameterAttribute(AbapName="E_PACKAGE_REQUIRED", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_PACKAGE_REQUIRED, [SAP.Connector.RfcParameterAttribute(AbapName="E_REQUESTS_REQUIRED", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_REQUESTS_REQUIRED, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_SUBRC, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_TRANSPORT_OBJECTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSBEXTR_T_TLOGO_TRANS C_T_TRANSPORT_OBJECTS, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_MESSAGE) {
            // The flag goes at position 0 and the two tables at positions 1 and 2, in the order
            // they are declared.
            object[] results = this.SAPInvoke("RSBEXTR_CHECK_OBJECTS", new object[] {
                        I_SIMULATE_WRITE,
                        C_T_TRANSPORT_OBJECTS,
                        E_T_MESSAGE});
            // Indices 0 to 3 hold the four OUT scalars, so the tables sent at positions 1 and 2
            // come back at results[4] and results[5].
            E_MAX_MESSAGE_TYPE = ((string)(results[0]));
            E_PACKAGE_REQUIRED = ((string)(results[1]));
            E_REQUESTS_REQUIRED = ((string)(results[2]));
            // The unboxing cast throws if results[3] is null or is not a boxed int.
            E_SUBRC = ((int)(results[3]));
            C_T_TRANSPORT_OBJECTS = ((RSBEXTR_T_TLOGO_TRANS)(results[4]));
            E_T_MESSAGE = ((BICS_PROV_T_MESSAGE)(results[5]));
        }
    }
    
    /// <summary>
    /// The row type of RSBEXTR_T_TLOGO_TRANS, bound by its AbapName to the remote structure; it
    /// declares no fields of its own here.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSBEXTR_S_TLOGO_TRANS")]
    [System.SerializableAttribute()]
    public class RSBEXTR_S_TLOGO_TRANS : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// A table of RSBEXTR_S_TLOGO_TRANS rows. Both overrides must name that same row type, so a
    /// change to one needs the same change in the other.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSBEXTR_T_TLOGO_TRANS : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSBEXTR_S_TLOGO_TRANS);
        }
        
        /// <summary>
        /// Returns a new, empty row object on each call.
        /// </summary>
        public override object CreateNewRow() {
            return new RSBEXTR_S_TLOGO_TRANS();
        }
    }
}
