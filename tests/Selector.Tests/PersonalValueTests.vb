''' <summary>
''' Favourites and history are saved to the server and read back in a new context, as the dialog does.
''' </summary>
<Collection("Server")>
Public Class PersonalValueTests

    ''' <summary>
    ''' Turns a semicolon-separated input into a personal value collection named "test", the way the
    ''' dialog would. ValidateInputString fills lValues and lErrors, and only the validated entries
    ''' are converted, so an unknown value in the input is silently left out.
    ''' </summary>
    Private Shared Function Checked(ByVal iContext As SelContext, ByVal iInput As String) As ISelPersonalValues
        Dim lValues As ISelFullSelectedValues = Nothing
        Dim lErrors As ISelFullSelectedValues = Nothing
        iContext.ValueSource.ValidateInputString(iInput, iContext.SelectionObject, Nothing, lValues, lErrors, Nothing)
        Dim lResult As ISelPersonalValues = New SelPersonalValues("test")
        For Each lValue As ISelFullSelectedValue In lValues
            lResult.Add(SELConvert.ToPersonalValue(lValue, False))
        Next
        Return lResult
    End Function

    <Fact>
    Public Sub FavouriteSetSavedAndReadBack()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0CURRENCY")
            lContext.ValueSource.SaveUserFavourites(lContext.SelectionObject, Checked(lContext, "EUR;USD"), "", "Main currencies")

            ' A second context reads the set back, so the assertions see what was saved rather
            ' than the first context's objects.
            Dim lRead As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0CURRENCY")
            lRead.ValueSource.LoadFavourites(lRead.SelectionObject, Nothing, "U")
            Assert.Equal(1, lRead.ValueSource.Favourites.Count)
            Dim lSet As ISelPersonalValue = lRead.ValueSource.Favourites(0)
            Assert.Equal("Main currencies", lSet.ValueSetText)
            ' The set itself only carries its text. Its members are loaded by ValueSetId, and the
            ' test expects the input order to hold, with EUR first and the text Euro.
            Dim lChildren As ISelPersonalValues = lRead.ValueSource.LoadFavouriteChildren(lRead.SelectionObject, Nothing, lSet.ValueSetId)
            Assert.Equal(2, lChildren.Count)
            Assert.Equal("Euro", lChildren(0).LowText)

            lRead.ValueSource.DeleteFavourites(lRead.SelectionObject, Nothing, "U", lSet.ValueSetId)
            ' Reloading after the delete shows that the set is gone from the stored list, not only
            ' from the loaded one.
            lRead.ValueSource.LoadFavourites(lRead.SelectionObject, Nothing, "U")
            Assert.Equal(0, lRead.ValueSource.Favourites.Count)
        End Using
    End Sub

    <Fact>
    Public Sub HistorySavedAndReadBack()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0CALYEAR")
            ' The existing history is loaded first so that the save keeps it. The read-back count
            ' is therefore compared with this combined count, not with 2.
            lContext.ValueSource.LoadHistory(lContext.SelectionObject, Nothing)
            For Each lValue As ISelPersonalValue In Checked(lContext, "2025;2026")
                lContext.ValueSource.History.Add(lValue)
            Next
            lContext.ValueSource.SaveHistory(lContext.SelectionObject)

            ' Clearing the cache makes the second load read the saved history rather than data
            ' cached for the first context.
            SELDataCache.ClearCache()
            Dim lRead As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0CALYEAR")
            lRead.ValueSource.LoadHistory(lRead.SelectionObject, Nothing)
            Assert.Equal(lContext.ValueSource.History.Count, lRead.ValueSource.History.Count)
            Assert.True(lRead.ValueSource.History.Contains(lContext.ValueSource.History(0).Key))
        End Using
    End Sub

    <Fact>
    Public Sub UserSettingsSavedAndReadBack()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            lContext.SelectionObject.MaxRows = 50
            lContext.SelectionObject.UserSetReadMode = SELTReadMode.Dimension
            lContext.SelectionObject.UserSetPresentationType = SELTPresentation.TextKey
            lContext.SelectionObject.TextType = SELTTextType.LongText
            lContext.ValueSource.SaveSettings(lContext.SelectionObject)

            Dim lRead As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            lRead.ValueSource.LoadSettings(lRead.SelectionObject)
            Assert.Equal(50, lRead.SelectionObject.MaxRows)
            Assert.Equal(SELTReadMode.Dimension, lRead.SelectionObject.UserSetReadMode)
            ' PresentationType is read even though UserSetPresentationType was set, so the loaded
            ' user setting is expected to become the effective presentation type.
            Assert.Equal(SELTPresentation.TextKey, lRead.SelectionObject.PresentationType)
        End Using
    End Sub

End Class
