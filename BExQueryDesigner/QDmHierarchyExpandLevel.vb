''' <summary>
''' Supplies the shared "1HIERARCHY_EXPAND_LEVEL" metadata object, whose values are generated rather
''' than listed. Create reuses the registered instance.
''' </summary>
Friend Class QDmHierarchyExpandLevel
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_EXPAND_LEVEL"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchyExpandLevel
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchyExpandLevel
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchyExpandLevel))
        Return CType(infoObject, QDmHierarchyExpandLevel)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Builds 100 entries with two-digit keys and plain number texts. For i = 7 the key is
            ' "07" and the text is "7"; for i = 42 both are "42".
            For i As Integer = 0 To 99
                Me.CreateValue(i.ToString("00"), i.ToString())
            Next
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
