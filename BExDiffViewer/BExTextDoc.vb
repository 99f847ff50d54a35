Namespace Global.dramevel.bi.et.common.BExXMLServices

    ''' <summary>
    ''' A text document (e.g. an HTML page written to a StringWriter) that the embedded browser can
    ''' open: AsLocalURL writes it to a new scratch file and returns that file's URL.
    ''' </summary>
    Public Class BExTextDoc
        Private mText As String

        Public Sub New(ByVal iWriter As IO.StringWriter)
            mText = iWriter.ToString
        End Sub

        Public Function AsLocalURL() As String
            Dim lFN As String = BExFileServices.GetScratchFilename(".html")
            BExFileServices.StringToFile(lFN, mText)
            Return BExFileServices.ResolveFilenameAsURL(lFN)
        End Function
    End Class

End Namespace
