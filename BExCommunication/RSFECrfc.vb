' Public adapter that forwards the IRSFEC data write to a BExGeneratedRSFEC proxy. The proxy uses
' the connection wrapped by whichever BExSAPConnection is assigned to SAPConnection.
Imports dramevel.bi.et.Communication.RSFEC
Public Class RSFECrfc
    Implements IRSFEC
    Private pFUGR As BExGeneratedRSFEC
    Private pConnection As BExSAPConnection

    Public Sub New()
        pFUGR = New BExGeneratedRSFEC
    End Sub

    Public Property SAPConnection() As BExSAPConnection Implements IRSFEC.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            pConnection = Value
            If Value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    Public Overloads Sub InitPrepare() Implements IRSFEC.InitPrepare
        Prepare()
    End Sub

    Public Overloads Shared Sub Prepare()
    End Sub

    Public Sub RSFEC_DATA_WRITE(ByRef E_SUBRC As Integer, ByRef I_T_DATA As RSFECTable) Implements IRSFEC.RSFEC_DATA_WRITE
        ' Both ByRef arguments go over unchanged and in order, so E_SUBRC returns the proxy's
        ' result code to the caller.
        pFUGR.RSFEC_DATA_WRITE(E_SUBRC, I_T_DATA)
    End Sub

End Class
