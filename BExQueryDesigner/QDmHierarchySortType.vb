''' <summary>
''' Provides the shared "1HIERARCHY_SORT_TYPE" metadata object with three sort choices, keyed H, K
''' and T. Create reuses the registry entry or constructs one.
''' </summary>
Friend Class QDmHierarchySortType
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_SORT_TYPE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchySortType
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchySortType
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchySortType))
        Return CType(infoObject, QDmHierarchySortType)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The three entries are added only when the base load returns False. Text ids 422, 214
            ' and 121 are not consecutive, unlike most sibling lists.
            Me.CreateValue("H", QDgGlobal.TextPool("422", "As in Hierarchy"))
            Me.CreateValue("K", QDgGlobal.TextPool("214", "Key"))
            Me.CreateValue("T", QDgGlobal.TextPool("121", "Text"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
