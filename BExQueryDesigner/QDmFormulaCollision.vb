''' <summary>
''' Supplies the shared "1FORMULA_COLLISION" metadata object with three fixed options, keyed "1",
''' "2" and "3". Create reuses the registry entry or builds one. LoadValues fills the list only
''' after the base load returns False.
''' </summary>
Friend Class QDmFormulaCollision
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1FORMULA_COLLISION"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmFormulaCollision
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmFormulaCollision
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmFormulaCollision))
        Return CType(infoObject, QDmFormulaCollision)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The default entry has key 3, yet it is created first. Text id 209 matches the
            ' default entry of QDmDataChange.
            Me.CreateValue("3", QDgGlobal.TextPool("209", "(default value)"))
            Me.CreateValue("1", QDgGlobal.TextPool("389", "take result from own formula"))
            Me.CreateValue("2", QDgGlobal.TextPool("390", "take result from other formula"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
