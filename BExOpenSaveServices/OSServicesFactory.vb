''' <summary>
''' Returns the open/save services provider for a provider type: System70 gets one shared OSDialog
''' over an OSDataProvider70, created on first request and cached for later calls; every other type
''' gets Nothing.
''' </summary>
Public Class OSServicesFactory
    Private Shared sSrvOffline As IOSServicesProvider
    Private Shared sSrv70 As IOSServicesProvider

    Private Shared ReadOnly Property Services70() As IOSServicesProvider
        Get
            If sSrv70 Is Nothing Then
                sSrv70 = New OSDialog(New OSDataProvider70)
            End If
            Return sSrv70
        End Get
    End Property

    Public Shared Function GetOpenSaveServicesProvider(ByVal pType As OSDataProvType) As IOSServicesProvider
        Select Case pType
            Case OSDataProvType.System70
                Return Services70
        End Select
        Return Nothing
    End Function
End Class
