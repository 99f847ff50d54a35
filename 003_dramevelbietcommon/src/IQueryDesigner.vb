Partial Public NotInheritable Class BExTools
    ''' <summary>
    ''' Implemented by the class that BExTools.QueryDesigner loads by name; Run reports success.
    ''' </summary>
    Public Interface IQueryDesigner

        Function Run() As Boolean
        Property QueryUid() As String
        Function StartQueryDeleted() As Boolean
        Property QueryGenUniId() As String
        Property QueryName() As String
        Property InfoProviderName() As String

    End Interface 'IQueryDesigner
End Class
