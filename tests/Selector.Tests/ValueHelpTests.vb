<Collection("Server")>
Public Class ValueHelpTests

    <Fact>
    Public Sub MetaDataAndValuesOfACharacteristic()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            Assert.Equal("Country", lContext.SelectionObject.LongText)
            lContext.ValueSource.LoadValues(lContext.SelectionObject, Nothing, lContext.SelectionObject.Attributes)
            Assert.Equal(6, lContext.ValueSource.Values.Count)
        End Using
    End Sub

End Class
