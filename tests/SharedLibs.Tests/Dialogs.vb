' Shared helpers for the tests: a timer-driven closer that answers and closes dialogs the code
' under test opens, a control lookup by name, a fresh temporary folder per call, and a fixed local
' logon destination. Test parallelization is switched off for the assembly because the closer
' walks the process-wide list of open forms and would also close forms belonging to a test running
' alongside.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' While it lives, hands every visible form the test did not open itself to iInspect and closes
''' it, looking every few hundred milliseconds; Seen lists the type names of the closed forms.
''' </summary>
Friend Class DialogCloser
    Implements IDisposable

    Public ReadOnly Seen As New Collections.Generic.List(Of String)
    ''' <summary>
    ''' Snapshot of the forms open at construction; these, and any added through Keep, are never
    ''' touched.
    ''' </summary>
    Private ReadOnly mOwn As New ArrayList(System.Windows.Forms.Application.OpenForms)
    Private ReadOnly mInspect As Action(Of Form)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so it fires only while a modal dialog or
    ''' DoEvents pumps messages.
    ''' </summary>
    Private WithEvents mTimer As New Timer

    Public Sub New(Optional ByVal iInspect As Action(Of Form) = Nothing)
        mInspect = iInspect
        mTimer.Interval = 300
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' Iterates over a copy because Close removes the form from OpenForms during the loop.
        For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
            ' Hidden forms are skipped now and checked again on the next tick.
            If mOwn.Contains(lForm) OrElse Not lForm.Visible Then Continue For
            Seen.Add(lForm.GetType.Name)
            If Not mInspect Is Nothing Then mInspect(lForm)
            lForm.Close()
        Next
    End Sub

    Public Sub Keep(ByVal iForm As Form)
        mOwn.Add(iForm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub
End Class

Friend Module Dialogs

    Friend Function Find(ByVal iParent As Control, ByVal iName As String) As Control
        ' Searches all nested controls and returns the first match, or Nothing when none has that
        ' name.
        Dim lFound() As Control = iParent.Controls.Find(iName, True)
        If lFound.Length = 0 Then Return Nothing
        Return lFound(0)
    End Function

    Friend Function NewTempDir() As String
        ' The "N" format gives the GUID without dashes, so each call gets a new folder.
        Dim lDir As String = IO.Path.Combine(IO.Path.GetTempPath, "sharedlibs_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(lDir)
        Return lDir
    End Function

    Friend Function TestDestination() As SAP.Connector.Destination
        Dim lDest As New SAP.Connector.Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        Return lDest
    End Function

End Module
