''' <summary>
''' Shared helpers that list and resolve the workbook's charts through late-bound COM calls. Charts
''' returns ChartDescription values, with an empty sheet name for chart sheets and the host sheet's
''' name for charts embedded through ChartObjects. Chart turns such a description back into the
''' native chart object, choosing its lookup by whether SheetName is empty.
''' </summary>
Friend MustInherit Class BExChart

    ''' <summary>
    ''' Property to get to the native excel chart object
    ''' </summary>
    ''' <param name="iChart">description of the chart</param>
    Public Shared ReadOnly Property Chart(ByVal iChart As ChartDescription, ByVal iItem As BExExcelItem) As Object
        Get
            ' An empty SheetName marks a chart sheet. Only that branch catches COMException and
            ' returns Nothing, so a failed embedded lookup raises its error to the caller.
            If iChart.SheetName <> "" Then

                Dim lObjSheets As Object
                Dim lObjCharts As Object
                lObjSheets = iItem.Application.Workbook.Sheets(iChart.SheetName)
                lObjCharts = lObjSheets.ChartObjects(iChart.ChartName)
                Return lObjCharts.chart

            Else
                Try
                    Return iItem.Application.Workbook.Charts(iChart.ChartName)
                Catch comEx As Runtime.InteropServices.COMException
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Property to get all embedded and native Excel charts
    ''' </summary>
    Public Shared ReadOnly Property Charts(ByVal iItem As BExExcelItem) As Collections.IEnumerable
        Get
            Dim lList As New ArrayList
            Dim lObjCharts As Object
            Dim lObjChart As Object
            ' One structure variable is reused, but each Add boxes a copy, so later assignments
            ' leave the stored entries unchanged.
            Dim lDesc As ChartDescription

            'first the native excel charts
            For Each lObjChart In iItem.Application.Workbook.Charts
                lDesc.ChartName = lObjChart.Name
                lDesc.SheetName = ""
                lList.Add(lDesc)
            Next

            'second the embedded charts
            For Each lObjSheet As Object In iItem.Application.Workbook.Sheets
                For Each lObjCharts In lObjSheet.ChartObjects
                    lDesc.ChartName = lObjCharts.Name
                    lDesc.SheetName = lObjSheet.Name
                    lList.Add(lDesc)
                Next
            Next

            Return lList
        End Get
    End Property

    Friend Structure ChartDescription
        Public ChartName As String
        Public SheetName As String
    End Structure
End Class
