''' <summary>
''' Supplies the shared "0HIER_VERS" metadata object, without a fixed value list. Like
''' QDmHierarchyNode, its constructor sets pValuesExist to False after MyBase.New. Create reuses any
''' instance already registered under that name.
''' </summary>
Friend Class QDmHierarchyVersion
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "0HIER_VERS"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesExist = False
    End Sub

    Public Shared Function Create() As QDmHierarchyVersion
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchyVersion
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchyVersion))
        Return CType(infoObject, QDmHierarchyVersion)
    End Function

End Class
