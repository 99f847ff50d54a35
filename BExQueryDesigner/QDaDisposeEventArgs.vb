''' <summary>
''' Event data for disposal, telling handlers whether to remove only query elements; Empty is a
''' shared default with the flag False.
''' </summary>
Friend Class QDaDisposeEventArgs
    Inherits QDaEventArgs

    Public RemoveQueryElementsOnly As [Boolean]
    Public Shared Empty As New QDaDisposeEventArgs

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal iRemoveQueryElementsOnly As [Boolean])
        MyBase.New()
        Me.RemoveQueryElementsOnly = iRemoveQueryElementsOnly
    End Sub 'New
End Class 'QDaDisposeEventArgs
