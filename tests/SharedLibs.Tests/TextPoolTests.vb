' Tests for text dialogs that need a logon. Each test logs on to the local destination, then calls
' a static entry point that shows a modal dialog and blocks. While it blocks, a DialogCloser's
' timer finds the dialog by type name, fills in its controls and presses a button; the closer then
' closes whatever is still open. The asserts run on the stored table or on the text passed ByRef,
' and log-off is in Finally so a failure does not leave the session open.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.BExTextsServices

Public Class TextPoolTests

    <Fact>
    Public Sub TextSavedInTheMaintenanceDialogIsReadBackFromTheServer()
        CommunicationFactory.LogOn(TestDestination())
        Try
            Using lCloser As New DialogCloser(Sub(f)
                                                  If f.GetType.Name <> "BExdlgTextpoolMaintenance" Then Return
                                                  ' The row is added through the grid's DataView so it
                                                  ' lands in the table the dialog saves.
                                                  Dim lRow As DataRowView = CType(CType(Find(f, "dtgTextpool"), DataGrid).DataSource, DataView).AddNew
                                                  lRow("KEY") = "tax"
                                                  lRow("TEXT") = "Tax"
                                                  ' EndEdit commits the new row; without it the row
                                                  ' stays pending and may not be saved.
                                                  lRow.EndEdit()
                                                  CType(Find(f, "btnSave"), Button).PerformClick()
                                              End Sub)
                ' Blocks until the dialog closes, after the closer has pressed Save.
                BExdlgTextpoolMaintenance.MaintainBExTextpool(Nothing)
            End Using
            ' The key is typed as "tax" but looked up as 'TAX', so the test expects it stored in
            ' upper case.
            Dim lSaved As DataRow() = BExdlgTextpoolMaintenance.DTABEXTexts.Select("KEY='TAX'")
            Assert.Equal(1, lSaved.Length)
            Assert.Equal("Tax", lSaved(0)("TEXT"))
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub ReportTextChosenInTheTextDialogIsKept()
        Dim lText As String = "plain"
        CommunicationFactory.LogOn(TestDestination())
        Try
            Using lCloser As New DialogCloser(Sub(f)
                                                  If f.GetType.Name <> "WADdlgBIText" Then Return
                                                  CType(Find(f, "rbnReportText"), RadioButton).Checked = True
                                                  Find(f, "txtReportName").Text = "ZREPORT"
                                                  Find(f, "txtReportKey").Text = "K1"
                                                  CType(Find(f, "btnOK"), Button).PerformClick()
                                              End Sub)
                ' lText is passed ByRef, and the dialog writes its choice back into it; True means
                ' OK was pressed.
                Assert.True(WADdlgBIText.Run(Nothing, lText, Nothing))
            End Using
        Finally
            CommunicationFactory.LogOff()
        End Try
        Assert.Contains("program=""ZREPORT""", lText)
        Assert.Contains(" key=""K1""", lText)
    End Sub

    <Fact>
    Public Sub PlainTextThatReadsAsXmlIsKeptByTheTextDialog()
        Dim lText As String = "<b>Sales</b>"
        CommunicationFactory.LogOn(TestDestination())
        Try
            Using lCloser As New DialogCloser(Sub(f)
                                                  If f.GetType.Name <> "WADdlgBIText" Then Return
                                                  CType(Find(f, "btnOK"), Button).PerformClick()
                                              End Sub)
                Assert.True(WADdlgBIText.Run(Nothing, lText, Nothing))
            End Using
        Finally
            CommunicationFactory.LogOff()
        End Try
        ' Text that reads as markup must come back unchanged after OK.
        Assert.Equal("<b>Sales</b>", lText)
    End Sub

End Class
