Namespace CommonBase
    ''' <summary>
    ''' An adapter that runs its remote calls on the connection assigned here.
    ''' </summary>
    Public Interface ICanExecuteRFC
        Property SAPConnection() As BExSAPConnection
    End Interface
End Namespace
