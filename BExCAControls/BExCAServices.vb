' Writes files from MIME entries whose bytes arrive as a list of 255-byte blob lines, and converts
' text to and from decimal or hexadecimal numeric character entities. Each entity converter has a
' wrapper that returns the text unchanged when CommunicationFactory.SAPConnection reports a
' Unicode ABAP stack and calls the converter otherwise. The file writer reads the blob lines
' strictly in entry order, so the entries and the data lines must line up one after the other. A
' nested class labels a date as Today, Yesterday or a short date.
Imports dramevel.bi.et.Communication.RSWAD
Imports dramevel.bi.et.Communication.RSWAD.RSWAD_PROV
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.Syntax
Imports System.Text
Imports System.IO
Public Class BExCAServices
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Each entry's NAME is a full file path and LENGTH its byte count; the bytes come from
    ''' i_t_xmime_data, 255 per line, continuing from where the previous entry stopped.
    ''' </summary>
    Public Shared Sub WriteClientBuffer(ByVal i_t_xmime_entries As RSZWMD_TX_MIME, ByVal i_t_xmime_data As RSZW_T_BLOBDATA, ByVal i_t_smime_entries As RSZWMD_TX_MIME, ByVal i_smime_data As String)
        Dim i As Integer
        ' Index of the next unread blob line; it is never reset between entries, which is what
        ' keeps every entry aligned with the shared data list.
        Dim dataLineIndex As Integer = 0

        For i = 0 To i_t_xmime_entries.Count - 1
            With i_t_xmime_entries(i)
                Dim fn As String = .NAME
                Dim lDirectory As String = BExFileServices.ExtractPathFull(fn)
                ' The folder is created first because FileStream does not create missing
                ' directories.
                BExFileServices.AssurePathExistsFN(lDirectory)
                ' FileMode.Create replaces any existing file of that name, so no old trailing
                ' bytes survive a rewrite.
                Dim fs As New FileStream(fn, FileMode.Create)
                Dim f As New BufferedStream(fs, 2045)
                Dim actLength As Integer
                Dim actLine As RSZW_BLOBDATA
                Try
                '
                If .LENGTH > 0 Then
                    ' Counts the remaining bytes down one line at a time: for LENGTH 600 the loop
                    ' runs with 600, 345 and 90, writing 255, 255 and 90 bytes from three lines. A
                    ' LENGTH of zero or less leaves an empty file.
                    For actLength = .LENGTH To 1 Step -255
                        ' When the lines run out early the shortfall is only traced; the file
                        ' keeps the bytes written so far, and each later entry hits this same
                        ' branch.
                        If i_t_xmime_data.Count > dataLineIndex Then
                            actLine = i_t_xmime_data(dataLineIndex)
                        Else
                            BExTrace.WriteLine("Misaligned binary data ! " & CStr(dataLineIndex) & fn)
                            Exit For
                        End If
                        ' Only the last line of a file is partly used, and Math.Min caps it at the
                        ' bytes still owed.
                        f.Write(actLine.LINE, 0, Math.Min(255, actLength))
                        dataLineIndex += 1
                    Next
                End If
                f.Flush()
                Finally
                ' Runs even when a write throws, so the file handle is always released; closing
                ' the BufferedStream also closes the FileStream beneath it.
                f.Close()
                End Try
            End With
        Next
        ' Lines left over after the last entry mean the lengths and the data disagree; this too is
        ' only traced.
        If dataLineIndex < i_t_xmime_data.Count Then
            BExTrace.WriteLine("Misaligned binary data ! ")
        End If
        If i_t_smime_entries IsNot Nothing AndAlso i_t_smime_entries.Count > 0 Then
        End If
    End Sub

    'Use the following functions for Bug 212176, for HTML element as the value of a ComboBox
    Public Shared Function StringUCEntityEncodeIfNecessary(ByVal iStr As String) As String
        ' With a Unicode backend the text passes through untouched; otherwise characters outside
        ' the kept ASCII ranges become numeric entities.
        If CommunicationFactory.SAPConnection.isUnicodeABAPStack Then
            Return iStr
        Else
            Return UCChars2UCNumberEntities(iStr)
        End If
    End Function
    ''' <summary>
    ''' Copies each run of kept characters with one Substring and replaces every other UTF-16 code
    ''' unit with its decimal entity, so "Ä1" becomes "&amp;#196;1". An empty string gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function UCChars2UCNumberEntities(ByVal istr As String) As String
        Dim stringWriter As New StringWriter()
        Dim lRunStart, lLength As Integer
        Dim format As String

        Dim s As New StringBuilder()
        lRunStart = 0
        lLength = istr.Length
        Dim index As Integer
        For index = 0 To lLength - 1
            ' The failure is only reported; the loop goes on and encodes each half of the pair as
            ' its own entity.
            If Char.IsSurrogate(istr.Chars(index)) Then
                'Surrogate do not appear in XML, leave it bad for now
                Trace.Fail("Surrogate Characters not supported yet, please contact Contoso")
            End If
            Dim lUrrentChar As Integer = AscW(istr.Chars(index))
            Dim escape As Boolean = True
            ' A comparison against True succeeds exactly when the range test is False, so a
            ' character is kept only in 9–13 or 32–125; 0–8, 14–31, the tilde (126) and everything
            ' above are escaped.
            If escape <> (9 <= lUrrentChar And lUrrentChar <= 13) AndAlso escape <> (32 <= lUrrentChar And lUrrentChar <= 47) AndAlso escape <> (48 <= lUrrentChar And lUrrentChar <= 125) Then
                ' Writes the pending run of kept characters before the entity, so the output keeps
                ' the input order.
                If index - lRunStart > 0 Then stringWriter.Write(istr.Substring(lRunStart, index - lRunStart))
                format = String.Format("&#{0:d};", AscW(istr.Chars(index)))
                stringWriter.Write(format)
                lRunStart = index + 1

            End If
        Next index
        ' After the For loop index equals lLength, so this writes the trailing run that no escape
        ' flushed.
        If index - lRunStart > 0 Then stringWriter.Write(istr.Substring(lRunStart, index - lRunStart))
        stringWriter.Flush()
        Return stringWriter.GetStringBuilder().ToString()
    End Function

    Public Shared Function StringUCEntityDecodeIfNecessary(ByVal iStr As String) As String
        ' Decoding happens only for a non-Unicode backend, matching
        ' StringUCEntityEncodeIfNecessary.
        If CommunicationFactory.SAPConnection.isUnicodeABAPStack Then
            Return iStr
        Else
            Return UCNumberEntities2UCChars(iStr)
        End If
    End Function
    ''' <summary>
    ''' Accepts &amp;#ddd; and &amp;#xhhh; with one to six digits and a closing semicolon, so
    ''' "a&amp;#233;b" and "a&amp;#xE9;b" both give "aéb"; anything else after &amp;# stays as
    ''' literal text.
    ''' </summary>
    Public Shared Function UCNumberEntities2UCChars(ByVal source As String) As String
        Dim resultWriter As New StringWriter()
        Dim copyStartIndex As Integer
        Dim decEntityStartIndex As Integer
        Dim hexEntityStartIndex As Integer
        Dim index As Integer
        Dim ampersandHash As String = "&#"
        Dim sourceLength As Integer = source.Length
        copyStartIndex = 0

        While True
            ' Each pass finds the next &# at or after copyStartIndex; the text before it is copied
            ' as is, and the rest is copied once no match is left.
            index = source.IndexOf(ampersandHash, copyStartIndex)
            If index = -1 Then
                resultWriter.Write(source.Substring(copyStartIndex))
                Exit While
            End If

            decEntityStartIndex = index + 2
            hexEntityStartIndex = decEntityStartIndex
            ' An x or X right after &# selects hexadecimal, and the digit scan then starts after
            ' that letter.
            If decEntityStartIndex < sourceLength AndAlso (source(decEntityStartIndex) = "X" OrElse source(decEntityStartIndex) = "x") Then
                decEntityStartIndex = decEntityStartIndex + 1
                ' The six-digit cap keeps the Long parse from overflowing; values above &HFFFF
                ' still get through here and are handled when the character is built.
                hexEntityStartIndex = decEntityStartIndex

                'Get the index of the last digit
                '0xFFFF is the biggest hex entity
                '0x10000 is not a valid UCS2 char
                While decEntityStartIndex < sourceLength AndAlso decEntityStartIndex - hexEntityStartIndex < 6 AndAlso (Char.IsDigit(source(decEntityStartIndex)) OrElse (source(decEntityStartIndex) >= "A"c AndAlso source(decEntityStartIndex) <= "F"c) OrElse (source(decEntityStartIndex) >= "a"c AndAlso source(decEntityStartIndex) <= "f"c))
                    decEntityStartIndex = decEntityStartIndex + 1
                End While

                ' Needs at least one digit and a semicolon right after the last one; "&#x;" or
                ' "&#x41" without the semicolon goes to the Else branch.
                If decEntityStartIndex - hexEntityStartIndex > 0 AndAlso decEntityStartIndex < sourceLength AndAlso source(decEntityStartIndex) = ";"c Then
                    Dim str As String = source.Substring(hexEntityStartIndex, decEntityStartIndex - hexEntityStartIndex)
                    Dim decString As String
                    Dim hex As Long
                    Dim resultChar As Char


                    hex = Long.Parse(str, Globalization.NumberStyles.AllowHexSpecifier)

                    If hex > &HFFFFL Then
                        'UCS 2 only!
                    End If
                    Try
                        ' ChrW throws for values above 65535, so an entity such as &#x1F600; turns
                        ' into "#" instead of stopping the decode.
                        decString = ChrW(CInt(hex))
                    Catch ex As Exception
                        decString = "#"
                    End Try
                    resultChar = decString(0)
                    If index - copyStartIndex > 0 Then
                        resultWriter.Write(source.Substring(copyStartIndex, index - copyStartIndex))
                    End If
                    resultWriter.Write(resultChar)
                    ' Resumes after the semicolon, so the whole entity is consumed.
                    copyStartIndex = decEntityStartIndex + 1
                Else
                    ' Copies up to and including the ampersand and restarts at the '#', so a
                    ' malformed "&#12" stays in the output as written.
                    resultWriter.Write(source.Substring(copyStartIndex, index - copyStartIndex + 1))
                    copyStartIndex = index + 1
                End If
            Else
                'Get the index of the last digit
                While decEntityStartIndex < sourceLength AndAlso decEntityStartIndex - hexEntityStartIndex < 6 AndAlso Char.IsDigit(source(decEntityStartIndex))
                    ' At most six decimal digits, so the largest value read is 999999, which also
                    ' ends as "#".
                    decEntityStartIndex = decEntityStartIndex + 1
                End While

                If decEntityStartIndex - hexEntityStartIndex > 0 AndAlso decEntityStartIndex < sourceLength AndAlso source(decEntityStartIndex) = ";"c Then
                    Dim str As String = source.Substring(hexEntityStartIndex, decEntityStartIndex - hexEntityStartIndex)
                    Dim decString As String
                    Dim hex As Long
                    Dim resultChar As Char


                    hex = Long.Parse(str)

                    If hex > &HFFFFL Then
                        'UCS 2 only!
                    End If
                    Try
                        decString = ChrW(CInt(hex))
                    Catch ex As Exception
                        decString = "#"
                    End Try
                    resultChar = decString(0)
                    If index - copyStartIndex > 0 Then
                        resultWriter.Write(source.Substring(copyStartIndex, index - copyStartIndex))
                    End If
                    resultWriter.Write(resultChar)
                    copyStartIndex = decEntityStartIndex + 1
                Else
                    resultWriter.Write(source.Substring(copyStartIndex, index - copyStartIndex + 1))
                    copyStartIndex = index + 1
                End If
            End If
        End While
        Return resultWriter.GetStringBuilder().ToString()
    End Function
#Region "internal classes"
    Public Class BExCATextServices
        ''' <summary>
        ''' Labels a date against the current local time: with now Tuesday 09:00 and iDate Monday
        ''' 18:00 the gap is 15 hours, zero whole days and a different weekday, so not Today, but
        ''' Monday plus one day is Tuesday, so Yesterday.
        ''' </summary>
        Public Shared Function NiceDeltaDayString(ByVal iDate As Date) As String
            Dim lDate As Date = Date.Now
            Dim ldeltaDateTick As TimeSpan

            ' An unset Date (Date.MinValue) compares equal to Nothing and gets the not-available
            ' text.
            If iDate = Nothing Then Return BExTextPool.BWTextReport("RSWADWADTEXTS", "I26", "not available")
            ldeltaDateTick = lDate.Subtract(iDate)
            ' Today needs less than one whole day of difference and the same weekday, so a time
            ' from yesterday evening fails the weekday test.
            If ldeltaDateTick.Days < 1 AndAlso iDate.DayOfWeek = lDate.DayOfWeek Then Return BExTextPool.BWTextReport("RSWADWADTEXTS", "I28", "Today")
            If ldeltaDateTick.Days < 2 AndAlso iDate.Date.AddDays(1) = lDate.Date Then Return BExTextPool.BWTextReport("RSWADWADTEXTS", "I27", "Yesterday")
            ' Older dates use the current culture's short date pattern.
            Return iDate.ToShortDateString()
        End Function
    End Class
#End Region

End Class
