Imports System.Threading

Public Class CtlDiff

    ''' <summary>
    ''' Handles this control's own Load event, not the browser's, despite the name.
    ''' </summary>
    Private Sub BExBrowserInplace1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each sleep blocks the loading thread for 100 ms.
        Thread.Sleep(100)
        BExBrowserInplace1.Navigate("about:blank", False)
        Thread.Sleep(100)
    End Sub
End Class
