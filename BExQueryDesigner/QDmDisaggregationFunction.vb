''' <summary>
''' Provides the shared "1DISAGGREGATION_FUNCTION" metadata object with three fixed choices. Unlike
''' most siblings, its keys are not short codes: one is a long run of zeros, and the other two are
''' the words THIS and FOLLOWING.
''' </summary>
Friend Class QDmDisaggregationFunction
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DISAGGREGATION_FUNCTION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDisaggregationFunction
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDisaggregationFunction
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDisaggregationFunction))
        Return CType(infoObject, QDmDisaggregationFunction)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Created in this order: the zero key, then THIS, then FOLLOWING. All three texts come
            ' from consecutive TextPool ids 578 to 580, and they are added only when the base load
            ' returned False.
            Me.CreateValue("0000000000000000000000000", QDgGlobal.TextPool("578", "Equal distribution"))
            Me.CreateValue("THIS", QDgGlobal.TextPool("579", "This structure member"))
            Me.CreateValue("FOLLOWING", QDgGlobal.TextPool("580", "Following structure member:"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
