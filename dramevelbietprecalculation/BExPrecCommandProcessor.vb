''' <summary>
''' Holds no state or behaviour; it has only an empty constructor.
''' </summary>
Public Class BExPrecCommandProcessor

    Public Sub New()
    End Sub

End Class
