''' <summary>
''' Supplies the shared metadata object for "1CUDIM". Unlike the fixed-list classes beside it, it
''' adds no values of its own and only adjusts three base flags in its constructor. Create reuses
''' the registry entry when one exists.
''' </summary>
Friend Class QDmCuDim
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1CUDIM"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesLocalOnly = False
        pLoadOnDemand = True
        pIsTechnical = True
    End Sub

    Public Shared Function Create() As QDmCuDim
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmCuDim
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmCuDim))
        Return CType(infoObject, QDmCuDim)
    End Function
End Class
