Imports SAP.Connector

''' <summary>
''' Logs on to the server stand-in for a test and off again afterwards; opens a query in a new page as the
''' add-in's data provider creation does.
''' </summary>
Public Class AnalysisServer
    Implements IDisposable

    Public Sub New()
        Dim lDest As New Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        CommunicationFactory.LogOn(lDest)
    End Sub

    ''' <summary>A page with data provider DP_1 on the query, its server state loaded.</summary>
    Public Shared Function OpenQuery(ByVal iQuery As String, Optional ByVal iInfoCube As String = "ZSALES_C1", Optional ByVal iDisplay As IBExDisplay = Nothing) As BExApplication
        Dim lApplication As New BExApplication
        lApplication.DisplayObject = iDisplay
        Dim lParameter As New BExParameter
        lParameter.Add("QUERY", 0, iQuery)
        lParameter.Add("INFOCUBE", 0, iInfoCube)
        lParameter.Add("DATA_PROVIDER", 0, "DP_1")
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", lApplication.Name)
        lApplication.Process(lParameter)
        lApplication.Synchronize = True
        Return lApplication
    End Function

    ''' <summary>The grid as text, row by row, cells separated by "|".</summary>
    Public Shared Function GridText(ByVal iApplication As BExApplication) As String()
        Dim lGrid As BExGrid = iApplication.DataProviders("DP_1").Result.Grid
        Dim lRows As New List(Of String)
        For y As Integer = 0 To lGrid.Rows - 1
            Dim lCells As New List(Of String)
            For x As Integer = 0 To lGrid.Columns - 1
                lCells.Add(lGrid.Data(x, y))
            Next
            lRows.Add(String.Join("|", lCells))
        Next
        Return lRows.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CommunicationFactory.LogOff()
    End Sub
End Class
