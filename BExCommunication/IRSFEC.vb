' Declares a single write call that takes a table and reports its status in E_SUBRC.
Imports dramevel.bi.et.Communication.RSFEC

Public Interface IRSFEC
    Property SAPConnection() As BExSAPConnection
    Sub InitPrepare()
    Sub RSFEC_DATA_WRITE(ByRef E_SUBRC As Integer, ByRef I_T_DATA As RSFECTable)
End Interface
