' Tests for the replay recorder and the diff viewer. ReplayTestForm is a ReplayFormBase with one
' named text box, giving recorded property changes a form and control name to address. The replay
' tests record into the controller's shared state, save it to a file and load or inspect that
' file. The diff tests move the file services' root to a fresh temporary folder and read the HTML
' pages the viewer writes to its scratch folder.
Imports dramevel.bi.et.common.BExDiffViewer

Public Class ReplayTestForm
    Inherits ReplayFormBase

    Public Box As New TextBox

    Public Sub New()
        Name = "ReplayTestForm"
        Box.Name = "txtName"
        Controls.Add(Box)
    End Sub
End Class

Public Class ReplayDiffTests

    <Fact>
    Public Sub ReplayControllerRestoresARecordedChangeFromItsFile()
        Dim lForm As New ReplayTestForm
        Dim lFile As String = IO.Path.Combine(NewTempDir(), "steps.trpc")
        lForm.Box.Text = "recorded"
        ' Records the box's current value, "recorded", which the replay must bring back after the
        ' change below.
        ReplayController.RecordPropertyChange(lForm.Box, "Text")
        ReplayController.SaveToFile(lFile)
        lForm.Box.Text = "changed"

        Assert.True(ReplayController.LoadFromFile(lFile, ""))
        ReplayController.ShowReplayForm()
        ' Lets the replay form process its pending messages before replay starts.
        System.Windows.Forms.Application.DoEvents()
        ' Asks for step 9999, well past the single recorded step.
        ReplayController.ReplayTo(9999)
        ReplayController.HideReplayForm()

        Assert.Equal("recorded", lForm.Box.Text)
    End Sub

    <Fact>
    Public Sub TwoBypassedCallsAreBothSavedAsBypassSteps()
        Dim lFile As String = IO.Path.Combine(NewTempDir(), "bypass.trpc")
        Dim lSaved As Boolean
        ' Bypass calls are recorded only at this level; the Finally sets it back to Off so later
        ' tests record nothing.
        ReplayController.Record.Level = TraceLevel.Verbose
        Try
            LoadData(1)
            LoadData(2)
            lSaved = ReplayController.SaveToFile(lFile)
        Finally
            ReplayController.Record.Level = TraceLevel.Off
        End Try
        Dim lXml As String = IO.File.ReadAllText(lFile)
        ' Splitting on the tag gives one piece more than the number of tags: two bypass steps give
        ' three pieces.
        Assert.Equal(2, lXml.Split(New String() {"<StepType>ByPass</StepType>"}, StringSplitOptions.None).Length - 1)
        Assert.True(lSaved)
    End Sub

    Private Shared Sub LoadData(ByVal iValue As Integer)
        Dim lToken As String = Nothing
        ' When ByPass returns False, the call is recorded with its argument under the token it
        ' handed back.
        If Not ReplayController.ByPass(lToken) Then ReplayController.RecordByPass(lToken, New Object() {iValue})
    End Sub

    <Fact>
    Public Sub DiffViewerShowsTheChangedLinesOfTwoTexts()
        BExFileServices.CurrentRootFN = NewTempDir()
        Using lForm As New frmDiff
            lForm.Diff(New String() {"one" & vbCrLf & "two" & vbCrLf & "three", "one" & vbCrLf & "TWO" & vbCrLf & "three"}, New String() {"Left", "Right"})
            ' Reads the last file GetFiles lists in the scratch folder.
            Dim lPages() As String = IO.Directory.GetFiles(BExFileServices.ResolveFilename("scratch"))
            Dim lHtml As String = IO.File.ReadAllText(lPages(lPages.Length - 1))
            Assert.Contains("two", lHtml)
            Assert.Contains("TWO", lHtml)
            ' Besides both versions of the changed line, the page must hold this marker.
            Assert.Contains("mismatch1", lHtml)
            lForm.Show()
            System.Windows.Forms.Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub DiffViewerShowsAPairOfTheFourteenthText()
        BExFileServices.CurrentRootFN = NewTempDir()
        ' Fourteen texts, indices 0 to 13, each differing only in its second line.
        Dim lTexts(13) As String
        For i As Integer = 0 To 13
            lTexts(i) = "one" & vbCrLf & "text " & i.ToString
        Next
        Using lForm As New frmDiff
            lForm.Diff(lTexts, Nothing)
            Dim lCombo As ComboBox = CType(lForm.Controls.Find("cmbDiff", True)(0), ComboBox)
            ' Choosing the last pair in the combo makes the viewer write a page for it.
            lCombo.SelectedIndex = lCombo.Items.Count - 1
            Dim lPages() As String = IO.Directory.GetFiles(BExFileServices.ResolveFilename("scratch"))
            ' The space in "text 13" appears as &nbsp; in the page, so any scratch page holding
            ' that string passes.
            Assert.Contains(lPages, Function(p) IO.File.ReadAllText(p).Contains("text&nbsp;13"))
            lForm.Show()
            System.Windows.Forms.Application.DoEvents()
        End Using
    End Sub

End Class
