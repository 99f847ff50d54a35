Namespace BExControls
''' <summary>
''' History lists are saved as registry values named "1" to "n" (and "n_Text"), most recent first.
''' Not every registry hands the values back in the order they were written, so the rows are put
''' back into the order of their numbers before a list is rebuilt from them.
''' </summary>
Friend Module HistorySettings
    Friend Function InSaveOrder(ByVal iSettings As String(,)) As String(,)
        If iSettings Is Nothing Then Return Nothing
        Dim lCount As Integer = UBound(iSettings, 1) + 1
        Dim lRows(lCount - 1) As Integer
        Dim lKeys(lCount - 1) As String
        For i As Integer = 0 To lCount - 1
            lRows(i) = i
            lKeys(i) = CLng(Val(iSettings(i, 0))).ToString("D10") & iSettings(i, 0)
        Next
        Array.Sort(lKeys, lRows, StringComparer.Ordinal)
        Dim lSorted(lCount - 1, 1) As String
        For i As Integer = 0 To lCount - 1
            lSorted(i, 0) = iSettings(lRows(i), 0)
            lSorted(i, 1) = iSettings(lRows(i), 1)
        Next
        Return lSorted
    End Function
End Module
End Namespace
