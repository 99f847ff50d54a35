''' <summary>
''' Provides the shared "1EXCEPTION_CELL_RESTRICTION_OPERATOR" metadata object with five two-letter
''' operator keys. Create returns the instance already held in QDgGlobal.InfoObjects or builds one,
''' then casts it. LoadValues adds AL, AG, NA, EQ and HL only when the base load returns False.
''' </summary>
Friend Class QDmExceptionCellRestrictionOperator
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1EXCEPTION_CELL_RESTRICTION_OPERATOR"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmExceptionCellRestrictionOperator
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmExceptionCellRestrictionOperator
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmExceptionCellRestrictionOperator))
        Return CType(infoObject, QDmExceptionCellRestrictionOperator)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Text ids run from 512 to 516 in the order of creation. The method returns
            ' Values.Loaded, which is True after these calls.
            Me.CreateValue("AL", QDgGlobal.TextPool("512", "Everything"))
            Me.CreateValue("AG", QDgGlobal.TextPool("513", "Totals only"))
            Me.CreateValue("NA", QDgGlobal.TextPool("514", "Everything except totals"))
            Me.CreateValue("EQ", QDgGlobal.TextPool("515", "Fixed value"))
            Me.CreateValue("HL", QDgGlobal.TextPool("516", "Level"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
