' Drives the API's help windows with step lists handed to a DialogDriver. One test picks a query
' in the open dialog through four nested entries and then assigns it to a new page. The other
' chooses a country in a characteristic's value help. Each test logs on through AnalysisServer and
' builds the driver before calling the help window method. It then checks Done, using the driver's
' text as the failure message.
Imports dramevel.bi.et.BExOpenSaveServices

''' <summary>
''' The help windows of the API as the add-in opens them: the open dialog for a query and the value help of a
''' characteristic, driven under Xvfb.
''' </summary>
<Collection("Server")>
Public Class HelpWindowTests

    <Fact>
    Public Sub OpenQueryAndAssignIt()
        Using New AnalysisServer
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("FO"),
                                            DialogDriver.SelectEntry("Sales and Distribution"), DialogDriver.Click("btnOK"),
                                            DialogDriver.SelectEntry("Sales Europe"), DialogDriver.Click("btnOK"),
                                            DialogDriver.SelectEntry("Sales Cube"), DialogDriver.Click("btnOK"),
                                            DialogDriver.SelectEntry("Sales by Country"), DialogDriver.Click("btnOK"))
            ' The chosen object's technical name and attribute key are passed to OpenQuery as
            ' query and InfoCube.
            Dim lResult As OSOpenResult = BExHelpWindows.OpenQuery(True)
            Assert.True(lDriver.Done, lDriver.ToString())
            Dim lApp As BExApplication = AnalysisServer.OpenQuery(lResult.SelectedObjectInfo.ObjTechName, lResult.SelectedObjectInfo.AttributeKey)
            ' The last grid row, the overall result, matches that of ZSALES_Q001 read through the
            ' navigation tests: 745.75 and 53.
            Assert.Equal("Overall Result|745.75|53", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

    <Fact>
    Public Sub ValueHelpReturnsTheChosenKey()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            Dim lDriver As New DialogDriver(DialogDriver.Shown("SelUIDialogForm"), SelectRow("France"),
                                            DialogDriver.Click("btnAddToSel"), DialogDriver.Click("btnOK"))
            ' The keys picked for 0COUNTRY come back as an array; the row showing France is
            ' expected to return its key FR alone.
            Dim lValues As String() = BExHelpWindows.ValueHelp(lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY"), True, False)
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(New String() {"FR"}, lValues)
        End Using
    End Sub

    ''' <summary>Step: selects the row of the selector's value table that shows the text.</summary>
    Private Shared Function SelectRow(ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   ' Looks the table up by name only, with no form given, and returns False while
                   ' it is not there yet.
                   Dim lList As ListView = TryCast(DialogDriver.Find("mTableView"), ListView)
                   If lList Is Nothing Then Return False
                   For Each lItem As ListViewItem In lList.Items
                       ' A row matches when any of its cells shows the text, not only the first
                       ' column.
                       If lItem.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(s) s.Text = iText) Then
                           lList.SelectedItems.Clear()
                           lItem.Selected = True
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

End Class
