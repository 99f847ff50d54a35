''' <summary>
''' Declares an empty class with no members.
''' </summary>
Public Class WebStyleSheet

End Class
