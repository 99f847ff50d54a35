' Collects file paths that match a wildcard pattern from one directory and, when asked, from its
' subdirectories too. It recurses by calling itself once per subdirectory with the level raised by
' one. Each result list holds the current directory's files first, followed by each subtree in
' listing order.
Imports System.Resources
Imports System.IO
Public Class BExDirectoryServices
    ''' <summary>
    ''' The top call is level 0, so a directory 26 levels below the start gets level 26 and makes
    ''' the call throw.
    ''' </summary>
    Public Const cDirLevelLimit As Integer = 25
    Public Shared Function GetFiles(ByVal iPath As String, ByVal iPattern As String, Optional ByVal iRecurse As Boolean = False, Optional ByVal iLevel As Integer = 0) As ArrayList
        Dim sts() As String
        If iLevel > cDirLevelLimit Then
            Throw New Exception("Directories nested too deep")
        End If
        Try
            sts = Directory.GetFiles(iPath, iPattern)
            If sts Is Nothing Then
                Return New ArrayList
            End If
        Catch e As ArgumentNullException
            BExTrace.WriteException(" ", e)
        Catch e As System.Security.SecurityException
            ' These failures are written to the console and give an empty list instead of an
            ' exception.
            Console.WriteLine("The caller does not have the required permission.")
            Return New ArrayList

        Catch e As ArgumentException
            Console.WriteLine("Path is an empty string, contains only white spaces, or contains invalid characters.")
            Return New ArrayList

        Catch e As DirectoryNotFoundException

            Console.WriteLine("The path encapsulated in the Directory object does not exist.")
            Return New ArrayList

            
        End Try
        Dim retAl As New ArrayList(sts)


        If iRecurse Then
            Dim sts2() As String
            Dim tretAl As ArrayList
            Dim st As String
            sts2 = Directory.GetDirectories(iPath)
            For Each st In sts2
                tretAl = GetFiles(st, iPattern, True, iLevel + 1)
                If Not (tretAl Is Nothing) Then
                    retAl.AddRange(tretAl)
                End If
            Next st
        End If
        Return retAl
    End Function

End Class
