''' <summary>
''' Supplies the shared metadata object for "0CURRENCY", with no fixed value list. Its constructor
''' differs from QDmCuDim only in leaving pIsTechnical False. Create hands back the registered
''' instance or constructs one.
''' </summary>
Friend Class QDmCurrency
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "0CURRENCY"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesLocalOnly = False
        pLoadOnDemand = True
        pIsTechnical = False
    End Sub

    Public Shared Function Create() As QDmCurrency
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmCurrency
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmCurrency))
        Return CType(infoObject, QDmCurrency)
    End Function
End Class
