Imports System.IO

''' <summary>
''' The user settings written and read back by the generated serializer, as the add-in keeps them.
''' </summary>
Public Class UserSettingsTests

    <Fact>
    Public Sub SettingsWrittenAndReadBack()
        Dim lSettings As New UserSettings
        lSettings.MaximumHistoryEntries = 9
        Dim lToolbar As New ToolbarDescription
        lToolbar.ToolbarName = "Analysis"
        lToolbar.Visibility = True
        lToolbar.Position = 2
        lSettings.ToolBarDescription = New ToolbarDescription() {lToolbar}
        Dim lQuery As New QueryDescription
        ' An opened query is kept as Adaptor, a member the writer writes as its number.
        lQuery.QueryType = QueryType.Adaptor
        lQuery.CompId = "ZSALES_Q001"
        lSettings.QueryDescription = New QueryDescription() {lQuery}

        Dim lSerializer As New BExLocalFormularParser.BExUserSettingsSerializer()
        Dim lWriter As New StringWriter
        lSerializer.Serialize(lWriter, lSettings)
        Dim lRead As UserSettings = CType(lSerializer.Deserialize(New StringReader(lWriter.ToString())), UserSettings)

        Assert.Equal(9, lRead.MaximumHistoryEntries)
        Assert.True(lRead.ToolBarDescription(0).Visibility)
        Assert.Equal("Analysis", lRead.ToolBarDescription(0).ToolbarName)
        Assert.Equal(QueryType.Adaptor, lRead.QueryDescription(0).QueryType)
        Assert.Equal("ZSALES_Q001", lRead.QueryDescription(0).CompId)
    End Sub

End Class
