' Forwards the OLAP statistics request of IRSBOLAP_BICS to a BExGeneratedRSBOLAP_BICS proxy, which
' receives its connection through the SAPConnection setter.
Imports dramevel.bi.et.Communication.RSBOLAP_BICS
Friend Class RSBOLAP_BICSrfc
    Implements IRSBOLAP_BICS

    Private pFUGR As BExGeneratedRSBOLAP_BICS
    Private pConnection As BExSAPConnection

    Public Property SAPConnection() As BExSAPConnection Implements IRSBOLAP_BICS.SAPConnection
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

    Public Overloads Sub InitPrepare() Implements IRSBOLAP_BICS.InitPrepare
    End Sub

    Public Overloads Shared Sub Prepare()
    End Sub

    Public Sub New()
        pFUGR = New BExGeneratedRSBOLAP_BICS
    End Sub

    Public Sub RSBOLAP_BICS_GET_OLAP_STATISTI(ByVal etMessage As BICS_PROV_MESSAGETable, ByVal etDataManager As RSDDSTATDMTable, ByVal etOlap As RSSTA_S_STATOLAPTable) Implements IRSBOLAP_BICS.RSBOLAP_BICS_GET_OLAP_STATISTI
        ' The arguments are reordered for the proxy, with the data manager table first, and a
        ' fourth argument is passed as Nothing. The tables are taken ByVal, so the proxy cannot
        ' replace the caller's variables.
        pFUGR.RSBOLAP_BICS_GET_OLAP_STATISTI(etDataManager, etMessage, etOlap, Nothing)
    End Sub

End Class
