''' <summary>
''' InfoObjects whose variables the variable hierarchy dialog offers for the hierarchy version
''' and the key date, and the text shown for such a variable.
''' </summary>
Public NotInheritable Class SELConst
    Public Const C_VARDIM_HIER_VERS As String = "0HIER_VERS"
    Public Const C_VARDIM_DATE As String = "0DATE"
    Public Const C_NOTIMPLEMENTED As String = ""

    Private Sub New()
    End Sub
End Class

Public NotInheritable Class SELTChar
    Public Const CR As String = vbCr
    Public Const LF As String = vbLf

    Private Sub New()
    End Sub
End Class
