''' <summary>
''' Provides the shared "1DRILL_STATE" metadata object with fixed states keyed E, C and L. Create
''' casts whatever the registry holds under that name, so a registry entry of another type makes
''' CType throw InvalidCastException.
''' </summary>
Friend Class QDmDrillstate
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DRILL_STATE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDrillstate
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDrillstate
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDrillstate))
        Return CType(infoObject, QDmDrillstate)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' After the base load returns False, these three entries are added and Loaded is set
            ' to True, so the method then returns True.
            Me.CreateValue("E", QDgGlobal.TextPool("562", "Expanded"))
            Me.CreateValue("C", QDgGlobal.TextPool("563", "Collapsed"))
            Me.CreateValue("L", QDgGlobal.TextPool("565", "Leaf"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
