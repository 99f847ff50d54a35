''' <summary>
''' Provides the shared "1DIMENSION_SIGN" metadata object with six fixed single-letter keys, each
''' paired with a TextPool text. Create reuses the registered instance when there is one. LoadValues
''' adds the entries W, M, P, F, D and T only after the base load returns False, then marks the list
''' loaded.
''' </summary>
Friend Class QDmDimensionSign
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DIMENSION_SIGN"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDimensionSign
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDimensionSign
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDimensionSign))
        Return CType(infoObject, QDmDimensionSign)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Text ids here are letter codes rather than the numeric ids used by most sibling
            ' classes.
            Me.CreateValue("W", QDgGlobal.TextPool("ZYD", "Amount"))
            Me.CreateValue("M", QDgGlobal.TextPool("ZXY", "Quantity"))
            Me.CreateValue("P", QDgGlobal.TextPool("ZYC", "Price"))
            Me.CreateValue("F", QDgGlobal.TextPool("ZYB", "Number"))
            Me.CreateValue("D", QDgGlobal.TextPool("ZYA", "Date"))
            Me.CreateValue("T", QDgGlobal.TextPool("ZXZ", "Time"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
