' Builds the temp folder paths used by the precalculation code and keeps a shared list of files
' that can be deleted together. The folder paths form a chain rooted at the TEMP environment
' variable: BW, then Analyzer under BW, then Traces, Images and Workbooks under Analyzer. The
' shared constructor creates these folders before any shared member is first used. AddFile records
' a file name, Delete removes the file and its list entry, and Dispose runs Delete over a copy of
' the whole list. A file whose deletion fails stays in the list, so a later Dispose tries it
' again.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Collections

Public Class BExFileUtilities

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' BVC constants
    ''' -----------------------------------------------------------------------------------------------------------------------
    Private Shared psFileList As IList = New ArrayList

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' Directory-constants
    ''' -----------------------------------------------------------------------------------------------------------------------
    Private Const cFolderBW As String = "BW"
    ''' <summary>
    ''' Each folder name is one path segment joined with a backslash, so a name must not start or
    ''' end with a separator.
    ''' </summary>
    Private Const cFolderAnalyzer As String = "Analyzer"
    Private Const cFolderTraces As String = "Traces"
    Private Const cFolderImages As String = "Images"
    Private Const cFolderWorkbooks As String = "Workbooks"


    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' D of the used directories
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property Analyzer() As String
        Get
            ' Paths are rebuilt on every call and never cached, so a change to TEMP while the
            ' process runs moves every derived folder with it.
            Return BW + "\" + cFolderAnalyzer
        End Get
    End Property
    Public Shared ReadOnly Property BW() As String
        Get
            ' Root of the chain; for example, TEMP = C:\Tmp gives C:\Tmp\BW, then
            ' C:\Tmp\BW\Analyzer, then C:\Tmp\BW\Analyzer\Traces.
            Return Environ("TEMP") + "\" + cFolderBW
        End Get
    End Property
    Public Shared ReadOnly Property Traces() As String
        Get
            Return Analyzer + "\" + cFolderTraces
        End Get
    End Property
    Public Shared ReadOnly Property Images() As String
        Get
            Return Analyzer + "\" + cFolderImages
        End Get
    End Property
    Public Shared ReadOnly Property Workbooks() As String
        Get
            Return Analyzer + "\" + cFolderWorkbooks
        End Get
    End Property


    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' adds a file to the list of files that are temporary in the sense that they shall be deleted whenever
    ''' the DLL is unloaded
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub AddFile(ByVal iFileName As String)
        ' No duplicate check, so a name added twice gets two entries; Dispose then deletes it
        ' twice, and the second File.Delete finds no file and removes the second entry.
        psFileList.Add(iFileName)
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' shared initialization
    ''' -----------------------------------------------------------------------------------------------------------------------
    Shared Sub New()
        ' The runtime runs this once, before the first access to any shared member, so a caller
        ' reading a path such as Traces finds the folder already on disk.
        EnsureFolderStructure()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' make sure that the folder-structure is present
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub EnsureFolderStructure()
        ' Parents are checked before children, matching the order in which the paths nest.
        If Not System.IO.Directory.Exists(BW) Then
            System.IO.Directory.CreateDirectory(BW)
        End If
        If Not System.IO.Directory.Exists(Analyzer) Then
            System.IO.Directory.CreateDirectory(Analyzer)
        End If
        If Not System.IO.Directory.Exists(Traces) Then
            System.IO.Directory.CreateDirectory(Traces)
        End If
        If Not System.IO.Directory.Exists(Images) Then
            System.IO.Directory.CreateDirectory(Images)
        End If
        If Not System.IO.Directory.Exists(Workbooks) Then
            System.IO.Directory.CreateDirectory(Workbooks)
        End If
    End Sub


    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' private because shall not be used as instance
    ''' -----------------------------------------------------------------------------------------------------------------------
    Private Sub New()

    End Sub


    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' deletes a file if it is unused and also removes it from the "temporary-list"
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub Delete(ByVal iFileName As String)
        ' An exception from File.Delete, for example on a locked file, jumps straight to the empty
        ' Catch, so the list entry is kept and nothing reaches the caller.
        Try
            IO.File.Delete(iFileName)
            ' Reached only after the file is gone or was already absent, since File.Delete does
            ' not raise for a missing file.
            If psFileList.Contains(iFileName) Then
                psFileList.Remove(iFileName)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------------------------------------------
    ''' deletes all temporary files from disk
    ''' -----------------------------------------------------------------------------------------------------------------
    Public Shared Sub Dispose()

        ' The lock is taken on the list object itself.
        SyncLock psFileList
            ' A snapshot is needed because Delete removes entries from psFileList, and changing an
            ' ArrayList while For Each walks it raises InvalidOperationException.
            Dim iFilaNamelist As ArrayList = New ArrayList
            For Each iFileName As String In psFileList
                iFilaNamelist.Add(iFileName)
            Next
            For Each iFileName As String In iFilaNamelist
                ' Entries whose file could not be deleted remain in psFileList after this loop.
                Delete(iFileName)
            Next
        End SyncLock
    End Sub
End Class
