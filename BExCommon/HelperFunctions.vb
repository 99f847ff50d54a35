Public Class HelperFunctions

    ''' <summary>
    ''' Typed IIf for strings: both texts are evaluated, the condition picks one.
    ''' </summary>
    Public Shared Function IIfString(ByVal iCondition As Boolean, ByVal iTrue As String, ByVal iFalse As String) As String
        If iCondition Then
            Return iTrue
        End If
        Return iFalse
    End Function

End Class
