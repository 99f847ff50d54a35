' Shared debugging and tracing helpers. StartAction and StopAction bracket an operation: they
' switch DisplayWin to a wait cursor through DisplayBusy and write BEGIN and END lines, with the
' seconds used, to BExTrace. File tracing always writes to file number 9, so OpenTraceFile4Write
' must run before TRACE, TRACETABLE or TRACETABLES, and CloseTraceFile ends the session. Each of
' these returns at once unless DoTrace is set. TraceWithMsgBox also shows a message box per call,
' and Assert only interrupts while DebugMode is on.
Imports System.Runtime.InteropServices

Friend Module BexDebug

    ''' <summary>
    ''' Set by StartAction and read by StopAction; with one slot, a nested StartAction resets the
    ''' time that the outer StopAction reports.
    ''' </summary>
    Private gStartTime As Date
    ''' <summary>
    ''' Single saved cursor, so a second DisplayBusy(True) before DisplayBusy(False) overwrites it
    ''' with the wait cursor itself.
    ''' </summary>
    Private gOldMousePointer As Short

    Public DebugMode As Boolean
    Public DoTrace As Boolean
    Public TraceWithMsgBox As Boolean

    Public DisplayWin As Object        ' may be any class with a MousePointer property

    Private gWait As Boolean
    Private gTraceFileName As String

    Public Sub StartAction(ByRef iText As String)
        DisplayBusy(True)
        BExTrace.WriteLine("$CommonServices_wdbcDbg.vb:StartAction(ByRef:21$ BEGIN " & iText)
        gStartTime = Now
    End Sub

    Public Sub StopAction(Optional ByRef iText As String = "", Optional ByVal iForceDefaultMousePointer As Boolean = False)
        BExTrace.WriteLine("$CommonServices_wdbcDbg.vb:StopAction(Optional:27$ END " & iText & " (Time used: " & CStr(DateDiff(DateInterval.Second, gStartTime, Now)) & " sec.)")
        DisplayBusy(False, iForceDefaultMousePointer)
    End Sub

    Public Sub DisplayBusy(ByVal iBusy As Boolean, Optional ByVal iForceDefaultMousePointer As Boolean = False)
        ' Errors from reading or setting MousePointer are ignored; gWait is assigned first, so
        ' busy tracking still changes even if the cursor cannot be set.
        On Error Resume Next
        If Not (DisplayWin Is Nothing) Then
            If iBusy Then
                gWait = True
                gOldMousePointer = DisplayWin.MousePointer
                DisplayWin.MousePointer = System.Windows.Forms.Cursors.WaitCursor

            Else
                gWait = False
                ' IIf evaluates both branches; when iForceDefaultMousePointer is True the saved
                ' cursor is simply discarded.
                DisplayWin.MousePointer = IIf(iForceDefaultMousePointer, System.Windows.Forms.Cursors.Default, gOldMousePointer)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reflects only the last DisplayBusy call made while DisplayWin was set; with DisplayWin
    ''' Nothing it never changes.
    ''' </summary>
    Public Function Wait() As Boolean
        Wait = gWait

    End Function

    Public Function Assert(ByRef iCondition As Boolean, Optional ByRef iText As String = "") As Boolean
        If DebugMode Then
            If Not iCondition Then
                MsgBox(iText, , "Assertion failed")
                Debugger.Break()

            End If

        End If

        ' The condition is returned in every mode, so callers can branch on Assert whether or not
        ' DebugMode shows the box and breaks.
        Assert = iCondition

    End Function

    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Long
        Dim dwMajorVersion As Long
        Dim dwMinorVersion As Long
        Dim dwBuildNumber As Long
        Dim dwPlatformId As Long
        Dim szCSDVersion() As String
    End Structure

    Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByVal lpVersionInformation As OSVERSIONINFO) As Long

    Public Sub OpenTraceFile4Write(ByRef iFileName As String, ByVal iAppend As Boolean)
        ' TRACE and the table writers assume number 9 is open, so DoTrace must already be True
        ' when this runs.
        If Not DoTrace Then Exit Sub

        If TraceWithMsgBox Then MsgBox("Open TraceFile '" & iFileName & "'", , "BEx Trace")

        If iAppend Then
            ' Append keeps earlier sessions in the file; Output starts it empty.
            FileOpen(9, iFileName, OpenMode.Append) ' save this file

        Else
            FileOpen(9, iFileName, OpenMode.Output) ' save this file

        End If

        gTraceFileName = iFileName
        Print(9, "**********************************" & vbCrLf)
        Print(9, "* SESSION START " & CStr(Today) & " " & CStr(TimeOfDay) & vbCrLf)
        Print(9, "**********************************" & vbCrLf)

    End Sub

    Public Sub CloseTraceFile()
        If Not DoTrace Then Exit Sub

        If TraceWithMsgBox Then MsgBox("Close TraceFile", , "BEx Trace")

        Print(9, "**********************************" & vbCrLf)
        Print(9, "* SESSION END " & CStr(Today) & " " & CStr(TimeOfDay) & vbCrLf)
        Print(9, "**********************************" & vbCrLf)
        FileClose(9)

    End Sub

    Public Sub TRACE(ByVal ParamArray iParams() As Object)
        If Not DoTrace Then Exit Sub

        ' Only the first parameter goes to the message box; the bounds check skips an empty
        ' ParamArray, where UBound is -1 and LBound 0.
        If TraceWithMsgBox AndAlso UBound(iParams) >= LBound(iParams) Then MsgBox(iParams(LBound(iParams)), , "BEx Trace")
        Dim lIndex As Integer
        Print(9, CStr(TimeOfDay) & "> ")
        For lIndex = LBound(iParams) To UBound(iParams)
            ' Every value is followed by a tab, so TRACE("x", 5) writes the time, "> x", tab, "5",
            ' tab and then the line break.
            Print(9, iParams(lIndex) & vbTab)
        Next
        Print(9, vbCrLf)

    End Sub

    Public Sub TRACETABLE(ByRef iTable As Object)
        If Not DoTrace Then Exit Sub

        If TraceWithMsgBox Then MsgBox("Table '" & iTable.Name & "'", , "BEx Trace")

        Dim lColumn As Object
        Dim lTempLength As Integer
        Dim lRow As Object
        Dim lValue As Object
        Dim lString As String

        Print(9, "TABLENAME: " & iTable.Name & vbCrLf)
        For Each lColumn In iTable.Columns
            lTempLength = lColumn.IntLength
            If lColumn.Type = 2 Then
                lTempLength = lTempLength * 2
            End If
            ' Column width is the larger of the name length and IntLength, with IntLength doubled
            ' when Type is 2, plus one separating space; name "ID", IntLength 4, Type 2 gives
            ' Max(2, 8) + 1 = 9.
            lString = Space(Maximum(Len(lColumn.Name), lTempLength) + 1)
            ' The Mid statement overwrites the start of the padded buffer without changing its
            ' length, so longer text is cut at the column width.
            Mid(lString, 1) = lColumn.Name
            Print(9, lString)
        Next
        Print(9, vbCrLf)

        For Each lRow In iTable.Rows
            For Each lColumn In iTable.Columns
                lValue = iTable.Value(lRow.Index, lColumn.Index)

                lTempLength = lColumn.IntLength
                If lColumn.Type = 2 Then
                    lTempLength = lTempLength * 2
                End If
                lString = Space(Maximum(Len(lColumn.Name), lTempLength) + 1)
                ' Same fixed width as the header, so values line up under names and longer values
                ' are truncated.
                Mid(lString, 1) = lValue

                Print(9, lString)
            Next
            Print(9, vbCrLf)
        Next
        Print(9, vbCrLf)

    End Sub

    Public Sub TRACETABLES(ByRef iTables As Object)
        ' Each TRACETABLE checks DoTrace again, so this early exit only skips enumerating iTables.
        If Not DoTrace Then Exit Sub

        Dim lTable As Object
        For Each lTable In iTables
            TRACETABLE(lTable)
        Next

    End Sub

    Private Function Maximum(ByRef X As Integer, ByRef Y As Integer) As Integer
        ' On a tie X is returned, which gives the same value as Y.
        Maximum = IIf(X < Y, Y, X)

    End Function

    Private Function Minimum(ByRef X As Integer, ByRef Y As Integer) As Integer
        Minimum = IIf(X < Y, X, Y)

    End Function

    Public Sub TableOutput(ByRef itTable As Object)
        Dim lColumn As Object
        Dim lTempLength As Integer
        Dim lRow As Object
        Dim lValue As Object
        Dim lString As String

        For Each lColumn In itTable.Columns
            lTempLength = lColumn.IntLength
            If lColumn.Type = 2 Then
                lTempLength = lTempLength * 2
            End If
            lString = Space(Maximum(Len(lColumn.Name), lTempLength) + 1)
            Mid(lString, 1) = lColumn.Name
        Next

        For Each lRow In itTable.Rows
            For Each lColumn In itTable.Columns
                lValue = itTable.Value(lRow.Index, lColumn.Index)
                lTempLength = lColumn.IntLength
                If lColumn.Type = 2 Then
                    lTempLength = lTempLength * 2
                End If
                lString = Space(Maximum(Len(lColumn.Name), lTempLength) + 1)
                Mid(lString, 1) = lValue

            Next

        Next

    End Sub

    ''' <summary>
    ''' Unlike TRACETABLES, this does not check DoTrace and runs TableOutput for every element of
    ''' iTables.
    ''' </summary>
    Public Sub TablesOutput(ByRef iTables As Object)
        Dim lTable As Object
        For Each lTable In iTables
            TableOutput(lTable)
        Next

    End Sub

End Module
