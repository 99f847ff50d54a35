/*
 * Calls two remote function modules through the SAP connector client and defines the row and table
 * types they exchange. Each method packs its inputs and tables into an argument array for
 * SAPInvoke. It then unpacks the returned array by position into its out and ref parameters: the
 * out scalar first, then the tables in the order they were sent. The table classes override the
 * SAPTable hooks that name each row type and build an empty row of it.
 */
namespace dramevel.bi.et.Communication.RS_MIME_BROWSER {
    
    /// <summary>
    /// Proxy of the MIME repository browser: folders and files below a folder, and the content of
    /// the listed files.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRS_MIME_BROWSER : SAP.Connector.SAPClient {
        
        /// <summary>
        /// C_T_Mimes is the only parameter marked non-optional, so a caller must supply that table.
        /// E_T_Messages and E_T_Mime_Data are optional but are still declared in/out, so they are
        /// sent in and replaced on return like C_T_Mimes.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RS_BEX_GET_MIMES")]
        public virtual void RS_BEX_GET_MIMES([SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MSG_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=1, Length2=2)] out string E_Max_Msg_Type, [SAP.Connector.RfcParameterAttribute(AbapName="C_T_MIMES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_MIME_URLTable C_T_Mimes, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Messages, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MIME_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_MIME_DATATable E_T_Mime_Data) {
            // E_Max_Msg_Type is a pure out parameter, so it is left out of the argument array.
            // Only the three tables go out, and their order here fixes the indexes read back
            // below.
            object[] results = this.SAPInvoke("RS_BEX_GET_MIMES", new object[] {
                        C_T_Mimes,
                        E_T_Messages,
                        E_T_Mime_Data});
            // The result array is read by position. Index 0 holds the out scalar and indexes 1 to
            // 3 hold the tables in the order sent. Reordering the argument array without shifting
            // these indexes would assign a value to the wrong variable or throw
            // InvalidCastException.
            E_Max_Msg_Type = ((string)(results[0]));
            // Each assignment replaces the caller's variable with the object at that index. A
            // reference to the old table taken before the call is not updated by these
            // assignments.
            C_T_Mimes = ((RSER_X_MIME_URLTable)(results[1]));
            E_T_Messages = ((BICS_PROV_T_MESSAGE)(results[2]));
            E_T_Mime_Data = ((RSER_X_MIME_DATATable)(results[3]));
        }
        
        /// <summary>
        /// I_Folder_Name is the one required input. Files and folders come back in the same table
        /// type, so the two lists can be told apart only by which parameter returns them.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RS_BEX_MIME_GET_FOLDERS_FILES")]
        public virtual void RS_BEX_MIME_GET_FOLDERS_FILES([SAP.Connector.RfcParameterAttribute(AbapName="I_CHECK_AUTHORITY", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN, Length=1, Length2=2)] string I_Check_Authority, [SAP.Connector.RfcParameterAttribute(AbapName="I_FOLDER_NAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Folder_Name, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_MSG_TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=1, Length2=2)] out string E_Max_Msg_Type, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FILES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_MIME_URLTable E_T_Files, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_FOLDERS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSER_X_MIME_URLTable E_T_Folders, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Messages) {
            // The two input scalars come first, then the three tables. E_Max_Msg_Type is again
            // left out because it only flows back.
            object[] results = this.SAPInvoke("RS_BEX_MIME_GET_FOLDERS_FILES", new object[] {
                        I_Check_Authority,
                        I_Folder_Name,
                        E_T_Files,
                        E_T_Folders,
                        E_T_Messages});
            // Index 0 is the out scalar, and files, folders and messages follow at 1 to 3,
            // matching the order sent. Files and folders share one table type, so swapping indexes
            // 1 and 2 would throw nothing and would silently exchange the two lists.
            E_Max_Msg_Type = ((string)(results[0]));
            E_T_Files = ((RSER_X_MIME_URLTable)(results[1]));
            E_T_Folders = ((RSER_X_MIME_URLTable)(results[2]));
            E_T_Messages = ((BICS_PROV_T_MESSAGE)(results[3]));
        }
    }
    
    /// <summary>The message table of this group has the rows of the report group's table.</summary>
    [System.SerializableAttribute()]
    public class BICS_PROV_T_MESSAGE : dramevel.bi.et.Communication.RS_BEX_REPORT.BICS_PROV_T_MESSAGE {
    }
    
    [SAP.Connector.RfcStructureAttribute(AbapName="RSER_X_MIME_URL")]
    [System.SerializableAttribute()]
    public class RSER_X_MIME_URL : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// Table of RSER_X_MIME_URL rows. It is used for the mime list of RS_BEX_GET_MIMES and for both
    /// the file and folder lists of RS_BEX_MIME_GET_FOLDERS_FILES.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSER_X_MIME_URLTable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// GetElementType and CreateNewRow must name the same structure class; otherwise a created
        /// row would not be of the declared element type.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSER_X_MIME_URL);
        }
        
        public override object CreateNewRow() {
            return new RSER_X_MIME_URL();
        }
    }
    
    /// <summary>
    /// The AbapName in the attribute, not the C# class name, ties this class to the ABAP structure
    /// it carries.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSER_X_MIME_DATA")]
    [System.SerializableAttribute()]
    public class RSER_X_MIME_DATA : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// Table of RSER_X_MIME_DATA rows, used here by RS_BEX_GET_MIMES for E_T_Mime_Data.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSER_X_MIME_DATATable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// Like the URL table, this must stay paired with CreateNewRow so that both hooks name
        /// RSER_X_MIME_DATA.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSER_X_MIME_DATA);
        }
        
        public override object CreateNewRow() {
            return new RSER_X_MIME_DATA();
        }
    }
}
