' Declares a statistics call whose three tables are passed ByVal, so the caller's variables are
' never replaced.
Imports dramevel.bi.et.Communication.RSBOLAP_BICS

Public Interface IRSBOLAP_BICS
    Property SAPConnection() As BExSAPConnection
    Sub InitPrepare()
    Sub RSBOLAP_BICS_GET_OLAP_STATISTI(ByVal etMessage As BICS_PROV_MESSAGETable, ByVal etDataManager As RSDDSTATDMTable, ByVal etOlap As RSSTA_S_STATOLAPTable)
End Interface
