''' <summary>
''' Provides the shared "1HIERARCHY_DISAGGREGATION" metadata object with four budgeting options,
''' keyed "0" to "3". Create casts the registry entry, or a new instance, to this type. LoadValues
''' adds the options only after the base load reports nothing loaded.
''' </summary>
Friend Class QDmHierarchyDisaggregation
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIERARCHY_DISAGGREGATION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHierarchyDisaggregation
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierarchyDisaggregation
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierarchyDisaggregation))
        Return CType(infoObject, QDmHierarchyDisaggregation)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Key 0 takes text 590 while keys 1 to 3 take 574 to 576, so text ids do not follow
            ' key order.
            Me.CreateValue("0", QDgGlobal.TextPool("590", "No Budgeting"))
            Me.CreateValue("1", QDgGlobal.TextPool("574", "Bottom Up Budgeting (roll up value)"))
            Me.CreateValue("2", QDgGlobal.TextPool("575", "Top Down Budgeting on parent node"))
            Me.CreateValue("3", QDgGlobal.TextPool("576", "Top Down Budgeting on root node"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
