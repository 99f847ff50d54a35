''' <summary>
''' Supplies the shared "0DATE" metadata object, with no fixed list of its own. The constructor sets
''' pIsTechnical after MyBase.New, so that value wins over anything the base constructor assigned.
''' Create reuses a registered instance when one is present.
''' </summary>
Friend Class QDmDate
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "0DATE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pIsTechnical = False
    End Sub

    Public Shared Function Create() As QDmDate
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDate
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDate))
        Return CType(infoObject, QDmDate)
    End Function

End Class
