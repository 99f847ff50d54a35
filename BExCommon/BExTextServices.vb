Imports System.IO
Imports System.Text

Public Class BExTextServices

    ''' <summary>
    ''' Shared by every control: F12 in a drop-down switches between text only and text[key].
    ''' </summary>
    Private Shared smShowKey As Boolean = False

    Public Shared Sub toggleDisplayKeyValueMode()
        smShowKey = Not smShowKey
    End Sub

    ''' <summary>
    ''' The text, or text[key] while keys are shown; an empty text shows the key alone.
    ''' </summary>
    Public Shared Function DisplayText(ByVal iKey As String, ByVal iText As String) As String
        If iText = String.Empty Then Return iKey
        If smShowKey AndAlso iKey <> String.Empty AndAlso iKey <> iText Then
            Return iText & "[" & iKey & "]"
        End If
        Return iText
    End Function

    ''' <summary>
    ''' Puts parameter i into the placeholder &amp;(i+1), e.g. "Move &amp;1 to &amp;2". A Nothing
    ''' parameter leaves its placeholder.
    ''' </summary>
    Public Shared Function ReplaceSAPParameters(ByVal iText As String, ByVal iParameters() As String) As String
        If iText Is Nothing OrElse iParameters Is Nothing Then Return iText
        Dim lResult As String = iText
        ' From the highest number down, so "&1" does not eat the start of "&10".
        For i As Integer = iParameters.Length - 1 To 0 Step -1
            If iParameters(i) IsNot Nothing Then
                lResult = lResult.Replace("&" & (i + 1).ToString, iParameters(i))
            End If
        Next
        Return lResult
    End Function

    ''' <summary>
    ''' Numbers each line of the text: the number right-aligned in three places, then the
    ''' separator, e.g. "  1>first line".
    ''' </summary>
    Public Shared Function StringAddLineNumber(ByVal iText As String, ByVal iSeparator As String) As String
        Dim lLines() As String = (iText & "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
        Dim lResult As New StringBuilder
        For i As Integer = 0 To lLines.Length - 1
            If i > 0 Then lResult.Append(vbNewLine)
            lResult.Append(String.Format("{0,3}{1}{2}", i + 1, iSeparator, lLines(i)))
        Next
        Return lResult.ToString
    End Function

    ''' <summary>
    ''' An in-memory stream that is written to and read from as a string (e.g. DataSet XML).
    ''' </summary>
    Public Class StringStream
        Inherits MemoryStream

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal iText As String)
            MyBase.New(Encoding.UTF8.GetBytes(iText))
        End Sub

        Public Function GetString() As String
            Return New StreamReader(New MemoryStream(ToArray()), Encoding.UTF8).ReadToEnd()
        End Function
    End Class

End Class
