/*
 * Declares two proxy classes on the shared interface client and the row types their tables need.
 * The RAW class has three calls: the interface call, which exchanges text as strings and as tables
 * of byte rows and also returns a MIME table and messages; the buffer call, which swaps delta
 * tables; and the result set call, which returns several grid tables plus ranges, symbols and text
 * tables. Every call passes its inputs and in/out tables in an array to SAPInvoke and copies the
 * result array back by position. Each row type is paired with a table class that names it.
 */
namespace dramevel.bi.et.Communication.RSR_XLS_RFC {
    
    /// <summary>
    /// The interface call with its text sent as a string only; its other calls are those of
    /// BExGeneratedRSR_XLS_RFC.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSR_XLS_RFC_2 : BExGeneratedRSR_XLS_RFC {
    }
    
    /// <summary>
    /// The interface calls with the input and output texts also sent as UTF-8 rows, the delta
    /// buffer and the result set in separate grid tables.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSR_XLS_RFC_RAW : BExGeneratedRSR_XLS_RFC {
        
        /// <summary>
        /// The lengths are separate int parameters; nothing here derives I_Input_Len from I_Input,
        /// so the caller passes it.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSR_NET_INTERFACE")]
        public virtual void Rsr_Net_Interface([SAP.Connector.RfcParameterAttribute(AbapName="I_INPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Input, [SAP.Connector.RfcParameterAttribute(AbapName="I_INPUT_LEN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.IN)] int I_Input_Len, [SAP.Connector.RfcParameterAttribute(AbapName="I_STATISTIC_STEP_CLOSE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Optional=true, Direction=SAP.Connector.RFCINOUT.IN)] string I_Statistic_Step_Close, [SAP.Connector.RfcParameterAttribute(AbapName="E_OUTPUT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out string E_Output, [SAP.Connector.RfcParameterAttribute(AbapName="E_OUTPUT_LEN", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Output_Len, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Subrc, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Message, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MIME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSRWBSTORETable E_T_Mime, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_OUTPUT_RAW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_XLS_RAWTable E_T_Output_Raw, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_INPUT_RAW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_XLS_RAWTable I_T_Input_Raw, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_Statistic_Info) {
            // The name handed to SAPInvoke is this method's C# name, Rsr_Net_Interface, while the
            // RFC name is the AbapName in the attribute above; the same holds for the other two
            // calls of this class. The array holds the three IN values, then the five ref tables
            // in declaration order, and leaves out the three out parameters.
            object[] results = this.SAPInvoke("Rsr_Net_Interface", new object[] {
                        I_Input,
                        I_Input_Len,
                        I_Statistic_Step_Close,
                        E_T_Message,
                        E_T_Mime,
                        E_T_Output_Raw,
                        I_T_Input_Raw,
                        I_T_Statistic_Info});
            // Results hold the three out values at 0 to 2 in declaration order, then the five
            // in/out tables at 3 to 7 in the order they were sent.
            E_Output = ((string)(results[0]));
            E_Output_Len = ((int)(results[1]));
            E_Subrc = ((int)(results[2]));
            E_T_Message = ((BICS_PROV_T_MESSAGE)(results[3]));
            E_T_Mime = ((RSRWBSTORETable)(results[4]));
            E_T_Output_Raw = ((RSR_XLS_RAWTable)(results[5]));
            // I_T_Input_Raw is in/out, so the input rows that were sent are also replaced by what
            // comes back.
            I_T_Input_Raw = ((RSR_XLS_RAWTable)(results[6]));
            I_T_Statistic_Info = ((RSSTA_S_EVENTINPUTTable)(results[7]));
        }
        
        /// <summary>
        /// Every parameter here is an in/out table, so there is no out value and the results line
        /// up one to one with the sent array.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSR_NET_BUFFER")]
        public virtual void Rsr_Net_Buffer([SAP.Connector.RfcParameterAttribute(AbapName="E_T_DELTA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRS_NET_S_DELTATable E_T_Delta, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Message, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_DELTA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRS_NET_S_DELTATable I_T_Delta, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_Statistic_Info) {
            object[] results = this.SAPInvoke("Rsr_Net_Buffer", new object[] {
                        E_T_Delta,
                        E_T_Message,
                        I_T_Delta,
                        I_T_Statistic_Info});
            // results[0] to [3] match E_T_Delta, E_T_Message, I_T_Delta and I_T_Statistic_Info,
            // the order of the request.
            E_T_Delta = ((RRS_NET_S_DELTATable)(results[0]));
            E_T_Message = ((BICS_PROV_T_MESSAGE)(results[1]));
            // As in the interface call, the input delta table is overwritten with the returned
            // one.
            I_T_Delta = ((RRS_NET_S_DELTATable)(results[2]));
            I_T_Statistic_Info = ((RSSTA_S_EVENTINPUTTable)(results[3]));
        }
        
        /// <summary>
        /// Two strings pick what to read; four int outs, E_Editable, E_Max_X, E_Max_Y and E_Subrc,
        /// come back with eleven in/out tables.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSR_NET_RESULTSET_GET_S")]
        public virtual void Rsr_Net_Resultset_Get_S([SAP.Connector.RfcParameterAttribute(AbapName="I_APPLICATION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Application, [SAP.Connector.RfcParameterAttribute(AbapName="I_DATAPROVIDERNM", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_STRING, Optional=false, Direction=SAP.Connector.RFCINOUT.IN)] string I_Dataprovidernm, [SAP.Connector.RfcParameterAttribute(AbapName="E_EDITABLE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Editable, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_X", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Max_X, [SAP.Connector.RfcParameterAttribute(AbapName="E_MAX_Y", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Max_Y, [SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT)] out int E_Subrc, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID_CHA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_NET_GRID_CHA_STable E_T_Grid_Cha, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID_CHAVL", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_NET_GRID_CHAVL_STable E_T_Grid_Chavl, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_NET_GRID_DATA_STable E_T_Grid_Data, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID_ERROR", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_NET_GRID_ERROR_STable E_T_Grid_Error, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_GRID_FORMAT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_NET_GRID_FORMAT_STable E_T_Grid_Format, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_MESSAGE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref BICS_PROV_T_MESSAGE E_T_Message, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_RANGES", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_RANGESTable E_T_Ranges, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_SYMBOLS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSR_XLS_SYMBOLSTable E_T_Symbols, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TEXT", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_TEXTTable E_T_Text, [SAP.Connector.RfcParameterAttribute(AbapName="E_T_TXT_ELEMENTS", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RRX_TXT_SYMBOLSTable E_T_Txt_Elements, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_STATISTIC_INFO", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=true, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSSTA_S_EVENTINPUTTable I_T_Statistic_Info) {
            // The request holds the two strings and then all eleven tables, 13 entries in all; the
            // four int outs are not sent.
            object[] results = this.SAPInvoke("Rsr_Net_Resultset_Get_S", new object[] {
                        I_Application,
                        I_Dataprovidernm,
                        E_T_Grid_Cha,
                        E_T_Grid_Chavl,
                        E_T_Grid_Data,
                        E_T_Grid_Error,
                        E_T_Grid_Format,
                        E_T_Message,
                        E_T_Ranges,
                        E_T_Symbols,
                        E_T_Text,
                        E_T_Txt_Elements,
                        I_T_Statistic_Info});
            // The int outs take 0 to 3 in declaration order, so each table's result index is its
            // request index plus 2: E_T_Grid_Cha, sent at 2, comes back at 4. Casting a null
            // result to int would throw, so these casts rely on boxed ints at these positions.
            E_Editable = ((int)(results[0]));
            E_Max_X = ((int)(results[1]));
            E_Max_Y = ((int)(results[2]));
            E_Subrc = ((int)(results[3]));
            E_T_Grid_Cha = ((RSR_NET_GRID_CHA_STable)(results[4]));
            E_T_Grid_Chavl = ((RSR_NET_GRID_CHAVL_STable)(results[5]));
            E_T_Grid_Data = ((RSR_NET_GRID_DATA_STable)(results[6]));
            E_T_Grid_Error = ((RSR_NET_GRID_ERROR_STable)(results[7]));
            E_T_Grid_Format = ((RSR_NET_GRID_FORMAT_STable)(results[8]));
            // Messages arrive at 9, between the grid tables and the ranges, because results follow
            // the request order.
            E_T_Message = ((BICS_PROV_T_MESSAGE)(results[9]));
            E_T_Ranges = ((RRX_RANGESTable)(results[10]));
            E_T_Symbols = ((RSR_XLS_SYMBOLSTable)(results[11]));
            E_T_Text = ((RRX_TEXTTable)(results[12]));
            E_T_Txt_Elements = ((RRX_TXT_SYMBOLSTable)(results[13]));
            // 14 is the highest index of the result array: 4 outs plus 11 tables give 15 results.
            I_T_Statistic_Info = ((RSSTA_S_EVENTINPUTTable)(results[14]));
        }
    }
    
    /// <summary>
    /// Row of the byte tables: a single RAW field. Length and Length2 are both 2048 because bytes
    /// do not double in size the way the character columns of RSFEC do.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_XLS_RAW")]
    [System.SerializableAttribute()]
    public class RSR_XLS_RAW : SAP.Connector.SAPStructure {
        
        private byte[] _Raw;
        
        /// <summary>
        /// The field starts at offset 0 and fills the whole row, so one row carries at most 2048
        /// bytes and a longer text takes several rows.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="RAW", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_BYTE, Length=2048, Length2=2048, Offset=0, Offset2=0)]
        public byte[] Raw {
            get { return this._Raw; }
            set { this._Raw = value; }
        }
    }
    
    /// <summary>
    /// Table of RSR_XLS_RAW rows, used for both E_T_Output_Raw and I_T_Input_Raw; unlike RSFECTable
    /// it has no typed indexer.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSR_XLS_RAWTable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSR_XLS_RAW);
        }
        
        public override object CreateNewRow() {
            return new RSR_XLS_RAW();
        }
    }
    
    /// <summary>
    /// This class declares no fields; its table type is what Rsr_Net_Buffer passes for both delta
    /// parameters.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RRS_NET_S_DELTA")]
    [System.SerializableAttribute()]
    public class RRS_NET_S_DELTA : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// Table of delta rows; GetElementType and CreateNewRow both name RRS_NET_S_DELTA, so the
    /// reported type and the built rows agree.
    /// </summary>
    [System.SerializableAttribute()]
    public class RRS_NET_S_DELTATable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RRS_NET_S_DELTA);
        }
        
        public override object CreateNewRow() {
            return new RRS_NET_S_DELTA();
        }
    }
    
    /// <summary>
    /// Row type of E_T_Grid_Cha in the result set call; like the other grid row types below, this
    /// class declares no fields.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_NET_GRID_CHA_S")]
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_CHA_S : SAP.Connector.SAPStructure {
    }
    
    /// <summary>
    /// Each grid table class pairs with the structure just above it and is passed by
    /// Rsr_Net_Resultset_Get_S.
    /// </summary>
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_CHA_STable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSR_NET_GRID_CHA_S);
        }
        
        public override object CreateNewRow() {
            return new RSR_NET_GRID_CHA_S();
        }
    }
    
    /// <summary>
    /// Row type of E_T_Grid_Chavl.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_NET_GRID_CHAVL_S")]
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_CHAVL_S : SAP.Connector.SAPStructure {
    }
    
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_CHAVL_STable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSR_NET_GRID_CHAVL_S);
        }
        
        public override object CreateNewRow() {
            return new RSR_NET_GRID_CHAVL_S();
        }
    }
    
    /// <summary>
    /// Row type of E_T_Grid_Data.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_NET_GRID_DATA_S")]
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_DATA_S : SAP.Connector.SAPStructure {
    }
    
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_DATA_STable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSR_NET_GRID_DATA_S);
        }
        
        public override object CreateNewRow() {
            return new RSR_NET_GRID_DATA_S();
        }
    }
    
    /// <summary>
    /// Row type of E_T_Grid_Error.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_NET_GRID_ERROR_S")]
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_ERROR_S : SAP.Connector.SAPStructure {
    }
    
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_ERROR_STable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            return typeof(RSR_NET_GRID_ERROR_S);
        }
        
        public override object CreateNewRow() {
            return new RSR_NET_GRID_ERROR_S();
        }
    }
    
    /// <summary>
    /// Row type of E_T_Grid_Format.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSR_NET_GRID_FORMAT_S")]
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_FORMAT_S : SAP.Connector.SAPStructure {
    }
    
    [System.SerializableAttribute()]
    public class RSR_NET_GRID_FORMAT_STable : SAP.Connector.SAPTable {
        
        public override System.Type GetElementType() {
            // GetElementType and CreateNewRow must name the same type, or the table would build
            // rows of another class than the one it reports.
            return typeof(RSR_NET_GRID_FORMAT_S);
        }
        
        public override object CreateNewRow() {
            return new RSR_NET_GRID_FORMAT_S();
        }
    }
}
