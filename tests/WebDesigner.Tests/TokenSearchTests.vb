' Tests for the token search that maps a mistyped or loosely written term to a known keyword. When
' no match is clear, BestApproximation shows the best-match dialog modally. A DialogAnswer,
' created before the call, polls every 100 ms for that dialog, records its rows, icons and help
' button state, optionally selects a row, and presses the button it was given. Approximate stops
' the poller in a Finally, so an answer that was never needed cannot click a dialog from a later
' call. WordDistance is checked directly on a 0 to 1000 scale.
Imports dramevel.bi.et.wad.WADTokenSearch

Public Class TokenSearchTests

    ''' <summary>
    ''' Answers the best-match dialog, once it is shown, by pressing iButton; with iSelect the
    ''' row of that term is chosen first.
    ''' </summary>
    Private Class DialogAnswer
        Private WithEvents mTimer As New Timer With {.Interval = 100}
        Private mButton As String
        Private mSelect As String
        Public Shown As Boolean
        Public Rows As String()
        Public Icons As Integer()
        Public HelpEnabled As Boolean

        Public Sub New(ByVal iButton As String, Optional ByVal iSelect As String = Nothing)
            mButton = iButton
            mSelect = iSelect
            mTimer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            ' Only the first open best-match dialog is answered, and only once it is visible.
            Dim lDialog As Form = Application.OpenForms.OfType(Of WADdlgBestMatch).FirstOrDefault
            If lDialog Is Nothing OrElse Not lDialog.Visible Then Return
            ' Stopped before clicking so the dialog is answered exactly once.
            mTimer.Stop()
            Shown = True
            Dim lList As ListView = CType(lDialog.Controls.Find("lsvParameters", True)(0), ListView)
            Rows = lList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
            Icons = lList.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex).ToArray
            ' First throws if the term is not listed, which fails the test.
            If mSelect IsNot Nothing Then lList.Items.Cast(Of ListViewItem).First(Function(i) i.Text = mSelect).Selected = True
            HelpEnabled = lDialog.Controls.Find("btnHelp", True)(0).Enabled
            CType(lDialog.Controls.Find(mButton, True)(0), Button).PerformClick()
        End Sub

        Public Sub Done()
            mTimer.Stop()
        End Sub
    End Class

    Private Shared Function Approximate(ByVal iTerm As String, ByVal iAnswer As DialogAnswer, ByRef cIgnoreAll As Boolean) As String
        Try
            ' cIgnoreAll is passed ByRef; only the btnIgnoreAll case expects it set to True.
            Return WADsTokenSearch.BestApproximation(iTerm, Nothing, cIgnoreAll)
        Finally
            iAnswer.Done()
        End Try
    End Function

    <Fact>
    Public Sub AnUnknownTermIsChangedIgnoredOrIgnoredForAllInTheDialog()
        Dim lIgnoreAll As Boolean
        Dim lAnswer As New DialogAnswer("btnCorrect", "DATA_PROVIDER")
        ' With btnCorrect and DATA_PROVIDER selected, the result is the selected term, not the
        ' typed one.
        Assert.Equal("DATA_PROVIDER", Approximate("DATA_PROVIDR", lAnswer, lIgnoreAll))
        Assert.Contains("DATA_PROVIDER_REF", lAnswer.Rows)
        Assert.False(lIgnoreAll)

        ' Each call gets a new answer, because an answer stops for good after one dialog.
        Assert.Equal("DATA_PROVIDR", Approximate("DATA_PROVIDR", New DialogAnswer("btnIgnore"), lIgnoreAll))
        Assert.False(lIgnoreAll)

        Assert.Equal("DATA_PROVIDR", Approximate("DATA_PROVIDR", New DialogAnswer("btnIgnoreAll"), lIgnoreAll))
        Assert.True(lIgnoreAll)
    End Sub

    <Fact>
    Public Sub TheDialogShowsTheKindOfEachTermAndNoHelpForAKeyword()
        Dim lIgnoreAll As Boolean
        Dim lAnswer As New DialogAnswer("btnIgnore", "TEMPLATE_PARAMETERS")
        Assert.Equal("TEMPLATE", Approximate("TEMPLATE", lAnswer, lIgnoreAll))
        ' Only two candidates are listed, in this order, each with its own kind of icon.
        Assert.Equal(New String() {"TEMPLATE_INCLUDE_ITEM", "TEMPLATE_PARAMETERS"}, lAnswer.Rows)
        Assert.Equal(New Integer() {dramevel.bi.et.wad.wadconst.Resources.WADImages.IconIndex_biitem, dramevel.bi.et.wad.wadconst.Resources.WADImages.IconIndex_bikeyword}, lAnswer.Icons)
        Assert.False(lAnswer.HelpEnabled)
    End Sub

    <Fact>
    Public Sub AClearBestMatchIsTakenWithoutAsking()
        Dim lIgnoreAll As Boolean
        Dim lAnswer As New DialogAnswer("btnIgnore")
        Assert.Equal("SET_DATA_PROVIDER", Approximate("Set_DataProv", lAnswer, lIgnoreAll))
        ' Shown stays False because the dialog never appeared.
        Assert.False(lAnswer.Shown)
    End Sub

    <Fact>
    Public Sub AVisibleTagOwnsTheTokenItSharesWithAHiddenOne()
        Dim lIgnoreAll As Boolean
        Assert.Equal("DATA_PROVIDER", Approximate("DataProvider", New DialogAnswer("btnIgnore"), lIgnoreAll))
    End Sub

    <Fact>
    Public Sub TheLooseMatchScoresSharedThreeAndFiveGrams()
        ' Scores run from 0 when nothing is shared to 1000 for identical words; 17 of 54 is 314.8,
        ' so the fraction is dropped, not rounded.
        Assert.Equal(1000, WADsTokenSearch.WordDistance("provider", "provider"))
        ' 4 of 8 three-grams and 1 of 6 five-grams: 17 of 54 points.
        Assert.Equal(314, WADsTokenSearch.WordDistance("provider", "provdier"))
        Assert.Equal(0, WADsTokenSearch.WordDistance("provider", "query view"))
    End Sub

End Class
