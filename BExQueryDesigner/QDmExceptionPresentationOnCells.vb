''' <summary>
''' Supplies the shared "1EXCEPTION_PRESENTATION_ON_CELLS" metadata object with three choices of
''' which structure members show an exception. Create reuses the registered instance or builds one.
''' </summary>
Friend Class QDmExceptionPresentationOnCells
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1EXCEPTION_PRESENTATION_ON_CELLS"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmExceptionPresentationOnCells
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmExceptionPresentationOnCells
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmExceptionPresentationOnCells))
        Return CType(infoObject, QDmExceptionPresentationOnCells)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The first key is an empty string, followed by ALL and SELECTED. All three are added
            ' only when the base load returns False, after which the list is flagged loaded.
            Me.CreateValue("", QDgGlobal.TextPool("469", "Evaluated structure member"))
            Me.CreateValue("ALL", QDgGlobal.TextPool("470", "All structure members"))
            Me.CreateValue("SELECTED", QDgGlobal.TextPool("471", "The following structure member"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
