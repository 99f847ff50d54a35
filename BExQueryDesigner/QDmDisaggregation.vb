''' <summary>
''' Supplies the shared "1DISAGGREGATION" metadata object and its three fixed options, keyed "0" to
''' "2". Create returns the registry entry or a new instance, cast to this type.
''' </summary>
Friend Class QDmDisaggregation
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DISAGGREGATION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDisaggregation
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDisaggregation
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDisaggregation))
        Return CType(infoObject, QDmDisaggregation)
    End Function

    Public Overrides Function LoadValues() As Boolean
        ' Values.Loaded is returned in both branches. So when the base load returns False, callers
        ' still get True once the three fixed entries are added.
        If (Not MyBase.LoadValues()) Then
            Me.CreateValue("0", QDgGlobal.TextPool("571", "No Disaggregation"))
            Me.CreateValue("1", QDgGlobal.TextPool("572", "Disaggregate the entered value"))
            Me.CreateValue("2", QDgGlobal.TextPool("573", "Disaggregate the delta to the entered value"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
