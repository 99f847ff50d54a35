''' <summary>
''' Supplies the shared "1HIERARCHY_SUPPRESS_PARENTS_WITH_ONE_CHILD" metadata object with a
''' show/hide pair. Create reuses a registered instance or builds one.
''' </summary>
Friend Class QDmHierarchySuppressParentsWithOneChild
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_SUPPRESS_PARENTS_WITH_ONE_CHILD"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchySuppressParentsWithOneChild
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchySuppressParentsWithOneChild
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchySuppressParentsWithOneChild))
        Return CType(infoObject, QDmHierarchySuppressParentsWithOneChild)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The keys are "0" and "1", while QDmHierarchySuppressPostableNodes uses Y and X for
            ' the same texts, 295 and ZZH. So a key from one list does not fit the other.
            Me.CreateValue("0", QDgGlobal.TextPool("295", "Show"))
            Me.CreateValue("1", QDgGlobal.TextPool("ZZH", "Hide"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
