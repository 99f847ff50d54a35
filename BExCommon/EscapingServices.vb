' Shared helpers for URL, HTML and regex escaping, UTF-7, narrow and wide byte strings, and
' base64. Text moves through MemoryStream objects, written in one encoding and read back in
' another. Base64 goes through an XML writer or reader working on a temporary root element.
' Encoders and decoders must be used in matching pairs, such as encodeUTF8Base64 with
' decodeUTF8Base64.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
''' -----------------------------------------------------------------------------
''' Namespace  :  dramevel.bi.et.common
''' 
''' Class      :  EscapingServices
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Services class for de/encoding/escaping strings in various formats
''' </summary>
''' -----------------------------------------------------------------------------
Public Class EscapingServices : Inherits Uri

    ''' <summary>
    ''' Chunk size for decodeBase64toStream; a shorter read ends its loop.
    ''' </summary>
    Private Const cBufferSize As Integer = 1024

    Public Sub New()
        ' The base Uri needs a value, so an instance holds an empty relative URI; every other
        ' member is shared.
        MyBase.New("", UriKind.Relative)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' escapes to charset allowed in an URL
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function URLEncode(ByVal iStr As String) As String
        ' The helpers down to HTMLDecode only forward to HttpUtility, so their results are exactly
        ' those of HttpUtility.
        Return HttpUtility.UrlEncode(iStr)

    End Function

    Public Shared Function URLDecode(ByVal iStr As String) As String
        Return HttpUtility.UrlDecode(iStr)
    End Function

    Public Shared Function HTMLAttributeEncode(ByVal iStr As String) As String
        Return HttpUtility.HtmlAttributeEncode(iStr)
    End Function
    Public Shared Function HTMLEncode(ByVal iStr As String) As String
        Return HttpUtility.HtmlEncode(iStr)
    End Function
    Public Shared Function HTMLDecode(ByVal iStr As String) As String
        Return HttpUtility.HtmlDecode(iStr)
    End Function

    Public Shared Function EncStringUTF7(ByVal iStr As String) As String
        ' Writes the text as UTF-7 bytes and reads the same bytes back as UTF-8. Because UTF-7
        ' output is ASCII, the result is the UTF-7 text itself: "A" stays "A", while "é" becomes a
        ' base64 run that starts with "+".
        Dim c As Stream = New MemoryStream(iStr.Length)
        Dim tw As New StreamWriter(c, Encoding.UTF7)
        tw.Write(iStr)
        tw.Flush()

        c.Position = 0
        Dim sr As New StreamReader(c, Encoding.UTF8)
        Return sr.ReadToEnd()
    End Function

    Public Shared Function EncStringUTF7(ByVal iByte As Byte()) As String
        ' Each byte is first widened to the character with the same code; DecStringUTF7_toByte
        ' reverses this.
        Dim m As String = ByteArrNarrow2String(iByte)
        Return EncStringUTF7(m)
    End Function

    Public Shared Function DecUTF8ByteArrayToString(ByVal u As Byte()) As String
        Dim c As Stream = New MemoryStream(u)
        ' StreamReader skips a leading UTF-8 byte order mark if one is present.
        Dim sr As New StreamReader(c, Encoding.UTF8)
        Return sr.ReadToEnd()
    End Function



    Public Shared Function DecStringUTF7_toByte(ByVal iStr As String) As Byte()
        Dim s As String
        s = DecStringUTF7(iStr)
        Return String2ByteArrNarrow(s)
    End Function

    Public Shared Function DecStringUTF7(ByVal iStr As String) As String
        Dim c As Stream = New MemoryStream(iStr.Length)
        ' Encoding.UTF8 makes the writer put a three-byte byte order mark first; Position 3 skips
        ' it so the UTF-7 reader sees only the text.
        Dim tw As New StreamWriter(c, Encoding.UTF8)
        tw.Write(iStr)
        tw.Flush()

        c.Position = 3
        Dim sr As New StreamReader(c, Encoding.UTF7)
        Return sr.ReadToEnd()
    End Function
    
    Public Shared Function RegExEscape(ByVal iStr As String) As String
        Return Regex.Escape(iStr)
    End Function
    Public Shared Function RegExUnEscape(ByVal iStr As String) As String
        Return Regex.Unescape(iStr)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Conversion of 8 bit string to byte array (256 bottom-most characters are taken)
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function String2ByteArrNarrow(ByVal iStr As String) As Byte()
        Dim i As Integer
        ' CByte throws OverflowException for a character above U+00FF. For example, "é" (U+00E9)
        ' becomes 0xE9.
        Dim c(iStr.Length - 1) As Byte
        For i = 0 To iStr.Length - 1

            c(i) = CByte(AscW(iStr.Chars(i)))
        Next i
        Return c
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Conversion of byte array to narrow string
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function ByteArrNarrow2String(ByVal iBytes() As Byte) As String
        Dim i As Integer
        Dim sw As New StringWriter
        For i = 0 To iBytes.Length - 1
            ' Each byte becomes the character with the same code, so 0xE9 gives "é".
            sw.Write(ChrW(CInt(iBytes(i))))
        Next i
        Return sw.GetStringBuilder.ToString
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Conversion of UNICODE string into UTF-16 as byte array Big endian
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function string2ByteArrWideBE(ByVal iStr As String) As Byte()
        Dim i As Integer
        Dim c(2 * iStr.Length - 1) As Byte
        For i = 0 To iStr.Length - 1
            ' Two bytes per UTF-16 code unit, high byte first: "A" gives 0x00 0x41.
            c(2 * i) = CByte(AscW(iStr.Chars(i)) \ 256)
            c(2 * i + 1) = CByte(AscW(iStr.Chars(i)) Mod 256)
        Next i
        Return c
    End Function
    Public Shared Function file2Base64StringFN(ByVal iFn As String) As String
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' encodes string into base64
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function encodeBase64(ByVal iByteArray As Byte(), Optional ByVal iLength As Integer = -1) As String
        If iLength < 0 Then
            iLength = iByteArray.Length
        End If
        Dim c As New StringWriter
        Dim w As New XmlTextWriter(c)
        ' The writer's output is "<root>...</root>", and the Substring drops the 6 plus 7 tag
        ' characters, so bytes 1, 2, 3 give "AQID". A negative iLength encodes the whole array.
        w.WriteStartElement("root")
        w.WriteBase64(iByteArray, 0, iLength)
        w.WriteEndElement()
        w.Flush()
        w.Close()
        Dim s As String = c.ToString
        Return s.Substring(6, s.Length - 6 - 7)

    End Function
    Public Shared Function encodeBase64(ByVal iMemoryStream As MemoryStream) As String
        ' ToArray copies the whole buffer regardless of Position, so no rewind is needed.
        Return encodeBase64(iMemoryStream.ToArray)
    End Function

    Public Shared Function encodeUTF8Base64(ByVal iStr As String) As String
        ' convert string into UTF8 bytearray
        Dim ms As New MemoryStream(iStr.Length)
        ' The writer puts a UTF-8 byte order mark first, so the mark is encoded too.
        ' decodeUTF8Base64's StreamReader skips it again.
        Dim tw As New StreamWriter(ms, Encoding.UTF8)
        tw.Write(iStr)
        tw.Flush()
        Return encodeBase64(ms)

    End Function


    Public Shared Function decodeUTF8Base64(ByVal iBase64UTF8Str As String) As String
        Dim ms As MemoryStream = EscapingServices.decodeBase64toStream(iBase64UTF8Str)
        Dim sr As TextReader = New StreamReader(ms, Encoding.UTF8)
        Return sr.ReadToEnd
    End Function


    Public Shared Function encodeBitmaptogifBase64(ByVal iBitmap As Bitmap) As String
        Dim ms As New MemoryStream()
        ' The base64 output always carries GIF data, whatever the bitmap's source format.
        iBitmap.Save(ms, Imaging.ImageFormat.Gif)
        Return encodeBase64(ms)
    End Function

    Public Shared Function decodeBase64(ByVal iBase64String As String) As Byte()
        Dim ms As MemoryStream = EscapingServices.decodeBase64toStream(iBase64String)
        If ms Is Nothing Then
            Return New Byte(-1) {}
        End If
        Return ms.ToArray
    End Function

    Public Shared Function decodeBase64toBitmap(ByVal iBase64String As String) As Bitmap
        Try
            Return New Bitmap(decodeBase64toStream(iBase64String))
        Catch e As Exception
            BExTrace.WriteException("Decoding of Bitmap failed", e)
            Throw e
        End Try
    End Function

    Public Shared Function decodeBase64toStream(ByVal iBase64String As String) As MemoryStream
        Dim c(cBufferSize) As Byte
        Dim nbytes As Integer = 0
        Dim lStream As New MemoryStream(iBase64String.Length)
        Dim w As BinaryWriter = New BinaryWriter(lStream)
        ' The root element lets XmlTextReader decode the text with ReadBase64; MoveToContent
        ' positions the reader on it.
        Dim ci As XmlTextReader = New XmlTextReader(New StringReader("<root>" & iBase64String & "</root>"))
        ci.MoveToContent()

        ' Reads until a chunk comes back short: 3000 bytes arrive as 1024, 1024 and 952, while
        ' exactly 2048 bytes need a final read of 0.
        Do
            nbytes = ci.ReadBase64(c, 0, cBufferSize)
            w.Write(c, 0, nbytes)
        Loop While (nbytes >= cBufferSize)
        w.Flush()
        ' Rewound so that decodeUTF8Base64 and the Bitmap constructor read from the first byte.
        lStream.Position = 0
        Return lStream
    End Function


End Class
