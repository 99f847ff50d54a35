' Declares a contract pairing a settable SAP connection with a function-name existence check.
Imports dramevel.bi.et.Common

Public Interface ISUNI

    Property SAPConnection() As BExSAPConnection

    Function FUNCTION_EXISTS(ByVal iFUNCNAME As String) As Boolean

End Interface
