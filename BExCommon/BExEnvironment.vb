''' <summary>
''' Reads the process command line by exact token matching. ArgValue returns the token after the
''' first occurrence of a prefix, or returns the default when the prefix is absent or is the last
''' token. HasArg reports whether a token appears anywhere, and HasExplain checks for the help
''' switches /?, -- or -?. Element zero of GetCommandLineArgs is the program path, so it is matched
''' as well. For example, with app.exe /f in.xml, ArgValue("/f") gives in.xml.
''' </summary>
Public Class BExEnvironment

    Public Class Commandline
        Public Shared Function ArgValue(ByVal iPrefix As String, Optional ByVal iDefault As String = "") As String

            Dim Args() As String = System.Environment.GetCommandLineArgs()
            Dim lEnum As IEnumerator = Args.GetEnumerator()
            While lEnum.MoveNext()
                If CStr(lEnum.Current) = iPrefix Then
                    If lEnum.MoveNext() Then
                        Return CStr(lEnum.Current)
                    End If
                    Return iDefault
                End If
            End While
            Return iDefault

        End Function

        Public Shared Function HasExplain() As Boolean
            Return (HasArg("/?") OrElse HasArg("--")) Or HasArg("-?")
        End Function

        Public Shared Function HasArg(ByVal iArg As String) As Boolean

            Dim Args() As String = System.Environment.GetCommandLineArgs()
            Dim lEnum As IEnumerator = Args.GetEnumerator()
            While lEnum.MoveNext()
                If CStr(lEnum.Current) = iArg Then
                    Return True
                End If
            End While
            Return False

        End Function
    End Class
End Class
