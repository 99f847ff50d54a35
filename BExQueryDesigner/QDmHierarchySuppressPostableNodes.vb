''' <summary>
''' Provides the shared "1HIERARCHY_SUPPRESS_POSTABLE_NODES" metadata object with two fixed
''' show/hide choices. Create returns the registered instance or a new one.
''' </summary>
Friend Class QDmHierarchySuppressPostableNodes
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_SUPPRESS_POSTABLE_NODES"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchySuppressPostableNodes
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchySuppressPostableNodes
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchySuppressPostableNodes))
        Return CType(infoObject, QDmHierarchySuppressPostableNodes)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Here Y means show and X means hide, whereas QDmHidden maps Y and X to two different
            ' hide texts. Both entries are added only when the base load returns False.
            Me.CreateValue("Y", QDgGlobal.TextPool("295", "Show"))
            Me.CreateValue("X", QDgGlobal.TextPool("ZZH", "Hide"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
