''' <summary>
''' Provides the shared "1EXCEPTION_PRESENTATION_ON_TUPLE" metadata object with three axis choices,
''' keyed "1", "2" and "3". Create casts the registry entry, or a newly built instance, to this
''' type.
''' </summary>
Friend Class QDmExceptionPresentationOnTuple
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1EXCEPTION_PRESENTATION_ON_TUPLE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmExceptionPresentationOnTuple
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmExceptionPresentationOnTuple
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmExceptionPresentationOnTuple))
        Return CType(infoObject, QDmExceptionPresentationOnTuple)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Text ids are not in key order: key 1 uses 057, key 2 uses 056 and key 3 takes 257.
            ' The ids are strings, so their leading zeros are kept.
            Me.CreateValue("1", QDgGlobal.TextPool("057", "Rows"))
            Me.CreateValue("2", QDgGlobal.TextPool("056", "Columns"))
            Me.CreateValue("3", QDgGlobal.TextPool("257", "Rows and Columns"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
