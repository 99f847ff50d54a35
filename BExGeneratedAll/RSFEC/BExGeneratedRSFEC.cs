/*
 * Declares a proxy call that sends a table of check rows to the server and gets a return code
 * back, together with the row and table types it needs. RSFEC_DATA_WRITE passes the table as
 * in/out and reads back the code and the returned table. RSFECTable tells the connector which row
 * class to build and gives typed access by index. The field attributes of RSFEC lay each row out
 * as fixed-width character columns packed one after another.
 */
namespace dramevel.bi.et.Communication.RSFEC {
    
    /// <summary>
    /// Proxy of the frontend check function group: writes the rows of one frontend check to the
    /// server.
    /// </summary>
    [System.SerializableAttribute()]
    public class BExGeneratedRSFEC : SAP.Connector.SAPClient {
        
        /// <summary>
        /// The table is both sent and returned: results[0] is the out code and results[1] is the
        /// table, so the caller's reference ends up pointing at the returned object.
        /// </summary>
        [SAP.Connector.RfcMethodAttribute(AbapName="RSFEC_DATA_WRITE")]
        public virtual void RSFEC_DATA_WRITE([SAP.Connector.RfcParameterAttribute(AbapName="E_SUBRC", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_INT, Optional=true, Direction=SAP.Connector.RFCINOUT.OUT, Length=4, Length2=4)] out int E_Subrc, [SAP.Connector.RfcParameterAttribute(AbapName="I_T_DATA", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_ITAB, Optional=false, Direction=SAP.Connector.RFCINOUT.INOUT)] ref RSFECTable I_T_Data) {
            object[] results = this.SAPInvoke("RSFEC_DATA_WRITE", new object[] {
                        I_T_Data});
            E_Subrc = ((int)(results[0]));
            I_T_Data = ((RSFECTable)(results[1]));
        }
    }
    
    /// <summary>
    /// One row of a frontend check: a file (TYPE FI) or the operating system (TYPE OS) of one host
    /// on one check date.
    /// </summary>
    [SAP.Connector.RfcStructureAttribute(AbapName="RSFEC", Length=622, Length2=1244)]
    [System.SerializableAttribute()]
    public class RSFEC : SAP.Connector.SAPStructure {
        
        private string _CHECKDATE;
        
        private string _HOSTNAME;
        
        private string _TYPE;
        
        private string _FILENAME;
        
        private string _FILEVERSION;
        
        private string _FILESIZE;
        
        private string _FILEDATE;
        
        private string _FILEPATH;
        
        /// <summary>
        /// Each column starts where the previous one ends, e.g. HOSTNAME at 8 after the 8
        /// characters of CHECKDATE. Length2 and Offset2 are always twice Length and Offset, which
        /// gives the sizes for two-byte characters.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="CHECKDATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=8, Length2=16, Offset=0, Offset2=0)]
        public string CHECKDATE {
            get { return this._CHECKDATE; }
            set { this._CHECKDATE = value; }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName="HOSTNAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=64, Length2=128, Offset=8, Offset2=16)]
        public string HOSTNAME {
            get { return this._HOSTNAME; }
            set { this._HOSTNAME = value; }
        }
        
        /// <summary>
        /// TYPE is two characters wide, at 8 + 64 = 72.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="TYPE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=2, Length2=4, Offset=72, Offset2=144)]
        public string TYPE {
            get { return this._TYPE; }
            set { this._TYPE = value; }
        }
        
        /// <summary>
        /// 74 = 72 + 2 from TYPE; FILEVERSION then follows at 74 + 128 = 202.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="FILENAME", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=128, Length2=256, Offset=74, Offset2=148)]
        public string FILENAME {
            get { return this._FILENAME; }
            set { this._FILENAME = value; }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName="FILEVERSION", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=64, Length2=128, Offset=202, Offset2=404)]
        public string FILEVERSION {
            get { return this._FILEVERSION; }
            set { this._FILEVERSION = value; }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName="FILESIZE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=20, Length2=40, Offset=266, Offset2=532)]
        public string FILESIZE {
            get { return this._FILESIZE; }
            set { this._FILESIZE = value; }
        }
        
        [SAP.Connector.RfcFieldAttribute(AbapName="FILEDATE", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=40, Length2=80, Offset=286, Offset2=572)]
        public string FILEDATE {
            get { return this._FILEDATE; }
            set { this._FILEDATE = value; }
        }
        
        /// <summary>
        /// The last column ends at 326 + 296 = 622, the structure Length, and 652 + 592 = 1244
        /// gives Length2. Changing any width moves every later offset and both totals.
        /// </summary>
        [SAP.Connector.RfcFieldAttribute(AbapName="FILEPATH", RfcType=SAP.Connector.RFCTYPE.RFCTYPE_CHAR, Length=296, Length2=592, Offset=326, Offset2=652)]
        public string FILEPATH {
            get { return this._FILEPATH; }
            set { this._FILEPATH = value; }
        }
    }
    
    [System.SerializableAttribute()]
    public class RSFECTable : SAP.Connector.SAPTable {
        
        /// <summary>
        /// GetElementType and CreateNewRow give the base table its row class, RSFEC; both must name
        /// the same type.
        /// </summary>
        public override System.Type GetElementType() {
            return typeof(RSFEC);
        }
        
        public override object CreateNewRow() {
            return new RSFEC();
        }
        
        /// <summary>
        /// The getter casts whatever is stored in List at that position to RSFEC, so callers get
        /// typed rows without casting themselves.
        /// </summary>
        public RSFEC this[int index] {
            get {
                return ((RSFEC)(this.List[index]));
            }
            set {
                this.List[index] = value;
            }
        }
    }
}
