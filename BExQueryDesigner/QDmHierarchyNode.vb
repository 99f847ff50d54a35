''' <summary>
''' Supplies the shared "0HIER_NODE" metadata object, without a fixed value list. Its constructor
''' sets pValuesExist to False after MyBase.New, replacing the base value. Create reuses any
''' registered instance, as QDmHierarchyVersion does for its own name.
''' </summary>
Friend Class QDmHierarchyNode
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "0HIER_NODE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesExist = False
    End Sub

    Public Shared Function Create() As QDmHierarchyNode
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchyNode
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchyNode))
        Return CType(infoObject, QDmHierarchyNode)
    End Function

End Class
