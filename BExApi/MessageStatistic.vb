''' <summary>
''' Timing of the steps of a page load; GetTemplate reports how long reading the page structure took.
''' </summary>
Friend NotInheritable Class MessageStatistic

    Friend Shared Sub AddStructureInformation(ByVal iSeconds As Double, ByVal iWorkbookName As String)
        Trace.WriteLine("MessageStatistic: structure of " & iWorkbookName & " read in " & iSeconds.ToString & " s")
    End Sub

End Class
