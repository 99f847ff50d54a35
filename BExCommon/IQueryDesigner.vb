' Contract that the reflectively loaded query designer must meet, since BExTools casts the created
' instance to it. Through it a caller starts the designer, optionally as an application, passes
' query and provider identifiers, and sets tracing and run options.
Partial Public NotInheritable Class BExTools
    Public Interface IQueryDesigner

        Function Run() As Boolean
        Function Run(ByVal iAsApplication As Boolean) As Boolean
        Property QueryUid() As String
        Function StartQueryDeleted() As Boolean
        Property QueryGenUniId() As String
        Property QueryName() As String
        Property InfoProviderName() As String
        Property TraceActive() As Boolean
        Sub SetOptions(ByVal iTestLayout As String, ByVal iDefaultTexts As Boolean, ByVal iAlternativeOpen As Boolean, _
                       ByVal iAlternativeSave As Boolean, ByVal iIsTestCase As Boolean)

    End Interface 'IQueryDesigner
End Class
