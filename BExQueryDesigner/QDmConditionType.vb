''' <summary>
''' Provides the single shared metadata object held under "1CONDITION_TYPE" and fills it with three
''' fixed condition choices. Create returns the existing registry entry or builds a new one.
''' LoadValues adds keys 0, 1 and 2 only when the base loader reports nothing loaded.
''' </summary>
Friend Class QDmConditionType
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1CONDITION_TYPE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmConditionType
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmConditionType
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmConditionType))
        Return CType(infoObject, QDmConditionType)
    End Function

    Public Overrides Function LoadValues() As Boolean
        ' Entries are created only when the base load returns False. Otherwise the values already
        ' present are kept and Values.Loaded is returned as is.
        If (Not MyBase.LoadValues()) Then
            Me.CreateValue("0", QDgGlobal.TextPool("442", "Ranglistenbedingung"))
            Me.CreateValue("1", QDgGlobal.TextPool("443", "Schwellwertbedingung"))
            Me.CreateValue("2", QDgGlobal.TextPool("444", "Mixed Condition"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
