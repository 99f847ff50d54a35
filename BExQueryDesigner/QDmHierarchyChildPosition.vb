''' <summary>
''' Supplies the shared "1HIERARCHY_CHILD_POSITION" metadata object with two fixed choices, keyed
''' "1" and "2". Create reuses the registry entry or builds one.
''' </summary>
Friend Class QDmHierarchyChildPosition
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_CHILD_POSITION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchyChildPosition
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchyChildPosition
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchyChildPosition))
        Return CType(infoObject, QDmHierarchyChildPosition)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Both entries are added only when MyBase.LoadValues returns False. Values.Loaded is
            ' then set, so the method returns True.
            Me.CreateValue("1", QDgGlobal.TextPool("414", "Above"))
            Me.CreateValue("2", QDgGlobal.TextPool("415", "Below"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
