''' <summary>
''' Supplies the shared "1EXCEPTION" metadata object, with no fixed value list. Its constructor
''' turns pValuesExist off, turns pVariablesExist on and clears pIsLocal. Each is set after
''' MyBase.New, so they replace the base defaults. Create reuses a registered instance.
''' </summary>
Friend Class QDmException
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1EXCEPTION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesExist = False
        pVariablesExist = True
        pIsLocal = False
    End Sub

    Public Shared Function Create() As QDmException
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmException
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmException))
        Return CType(infoObject, QDmException)
    End Function

End Class
