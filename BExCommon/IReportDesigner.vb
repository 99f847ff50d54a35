' Contract that the loaded report designer is cast to: a report name and three ways to run it.
Partial Public NotInheritable Class BExTools

    Public Interface IReportDesigner
        Sub Run()
        Sub Run(ByVal iQuery As String, ByVal iInfoProvider As String)
        Sub Run(ByVal iQueryView As String)
        Property ReportName() As String
    End Interface

End Class
