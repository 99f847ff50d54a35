Option Explicit On

Imports System.Diagnostics

Namespace Global.dramevel.bi.et.common.appl

    ''' <summary>
    ''' The query designer's log: the Debug and Trace halves are those of the log library (dramevelbietwadlog), the
    ''' entries go to the common trace (BExTrace).
    ''' </summary>
    Public Class Log

        Public Enum Level
            Information = TraceLevel.Info
        End Enum

        Public Class Debug
            Inherits Global.dramevel.bi.et.wad.log.Debug
        End Class

        Public Class Trace
            Inherits Global.dramevel.bi.et.wad.log.Trace
        End Class

        Public Shared Sub OpenTrace(ByVal iAppPrefix As String)
            BExTrace.OpenTrace(iAppPrefix)
        End Sub

        Public Shared Sub Push(ByVal iText As String)
            BExTrace.WriteLine(TraceLevel.Info, iText)
        End Sub

        ''' <summary>The object, when given, is written after the text.</summary>
        Public Shared Sub Push(ByVal iLevel As Level, ByVal iText As String, ByVal iObject As Object)
            If iObject IsNot Nothing Then iText &= " " & iObject.ToString()
            BExTrace.WriteLine(CType(iLevel, TraceLevel), iText)
        End Sub

    End Class

    ''' <summary>
    ''' Shows failed assertions of the trace in a message box, with the tool's name and the trace
    ''' file when DisplayToolInfo is set.
    ''' </summary>
    Public Class BExAssertMessagePopup
        Inherits TraceListener

        Private Shared mTitle As String = ""
        Private Shared mTraceFile As String = ""
        Private Shared mOwner As IWin32Window
        Private Shared mToolInfo As String = ""
        Private Shared mListener As BExAssertMessagePopup
        Public Shared DisplayToolInfo As Boolean

        Public Shared Sub Init(ByVal iTitle As String, ByVal iTraceFile As String, ByVal iOwner As IWin32Window, ByVal iToolInfo As String)
            mTitle = iTitle
            mTraceFile = iTraceFile
            mOwner = iOwner
            mToolInfo = iToolInfo
            If mListener Is Nothing Then
                mListener = New BExAssertMessagePopup
                System.Diagnostics.Trace.Listeners.Add(mListener)
            End If
        End Sub

        Public Overrides Sub Fail(ByVal message As String, ByVal detailMessage As String)
            Dim lText As String = message
            If Not String.IsNullOrEmpty(detailMessage) Then lText &= vbNewLine & detailMessage
            If DisplayToolInfo Then lText &= vbNewLine & vbNewLine & mToolInfo & vbNewLine & mTraceFile
            System.Windows.Forms.MessageBox.Show(mOwner, lText, mTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Overrides Sub Write(ByVal message As String)
        End Sub

        Public Overrides Sub WriteLine(ByVal message As String)
        End Sub

    End Class

End Namespace
