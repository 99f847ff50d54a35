''' <summary>
''' Value help for a characteristic through the selector's value source, as the dialog calls it.
''' </summary>
<Collection("Server")>
Public Class ValueHelpTests

    <Fact>
    Public Sub MetaDataAndValuesOfACharacteristic()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            Assert.Equal("Country", lContext.SelectionObject.LongText)
            Assert.Equal(1, lContext.SelectionObject.Attributes.Count)
            ' The characteristic's attributes are passed as the ones to read, and six values are
            ' expected for 0COUNTRY.
            lContext.ValueSource.LoadValues(lContext.SelectionObject, Nothing, lContext.SelectionObject.Attributes)
            Assert.Equal(6, lContext.ValueSource.Values.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SearchByTextPattern()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            Dim lConditions As New SelSelectionConditions("test")
            Dim lCondition As New SelSelectionCondition
            lCondition.ObjName = "0COUNTRY"
            lCondition.Operator = SELTOperatorType.ContainsPattern
            ' With LongText as the presentation format, the pattern is matched against the texts,
            ' not the keys. The keys are sorted before comparing, so the order of the results does
            ' not matter.
            lCondition.LowValue = "*an*"
            lCondition.PresentationFormat = SELTPresFormat.LongText
            lConditions.Add(lCondition)
            lContext.ValueSource.LoadSearchResults(lContext.SelectionObject, lConditions, lContext.SelectionObject.Attributes)
            Dim lKeys As New List(Of String)
            For i As Integer = 0 To lContext.ValueSource.SearchResults.Count - 1
                lKeys.Add(lContext.ValueSource.SearchResults(i).TechName)
            Next
            lKeys.Sort()
            Assert.Equal(New String() {"CA", "DE", "FR"}, lKeys.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ConditionsClonedAndChangedLeaveTheOriginalAlone()
        Dim lConditions As New SelSelectionConditions("test")
        For Each lValue As String In {"DE", "FR"}
            lConditions.Add(New SelSelectionCondition With {.ObjName = "0COUNTRY", .LowValue = lValue})
        Next
        ' The clone must be independent: removing its first condition and disposing it leaves both
        ' original conditions, and the second one is still found by its own key with FR.
        Dim lClone As SelSelectionConditions = CType(lConditions.Clone(), SelSelectionConditions)
        lClone.Remove(lClone(0))
        lClone.Dispose()
        Assert.Equal(2, lConditions.Count)
        Assert.Equal("FR", lConditions.Item(lConditions(1).Key).LowValue)
    End Sub

    <Fact>
    Public Sub EnteredValuesAreCheckedAndAnUnknownOneIsRefused()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            Dim lValues As ISelFullSelectedValues = Nothing
            Dim lErrors As ISelFullSelectedValues = Nothing
            Dim lMessage As String = Nothing
            ' Traced: DE is a plain include, !FR gets sign E, GB - US becomes operator BT with
            ' high value US, and XX is unknown. So three values and one error are expected.
            lContext.ValueSource.ValidateInputString("DE;!FR;GB - US;XX", lContext.SelectionObject, Nothing, lValues, lErrors, lMessage)
            Assert.Equal(3, lValues.Count)
            Assert.Equal("Germany", lValues(0).ValueLowText)
            Assert.Equal("E", lValues(1).ValueSign)
            Assert.Equal("BT", lValues(2).ValueOperator)
            Assert.Equal("US", lValues(2).ValueHighExt)
            Assert.Equal(1, lErrors.Count)
            Assert.Equal("XX", lErrors(0).ValueLowExt)
        End Using
    End Sub

    <Fact>
    Public Sub VariablesOfACharacteristicAndTheirValues()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.VariableFilter, "0COUNTRY")
            lContext.ValueSource.LoadVariables(lContext.SelectionObject)
            Dim lVariables As ISelVariables = lContext.ValueSource.Variables
            Assert.Equal(4, lVariables.Count)
            ' Variables are looked up by their technical keys, and four are expected for 0COUNTRY.
            Assert.Equal(SELTParameterSelection.MultipleSingle, lVariables("4A1B0005").ParameterSelection)
            Assert.Equal(SELTVariableType.HierarchyNode, lVariables("4A1B0003").VariableType)
            ' A collection from lVariables.CreateVariables takes only 4A1B0001, so values are
            ' resolved for that one variable.
            Dim lSingle As ISelVariables = lVariables.CreateVariables()
            lSingle.Add(lVariables("4A1B0001"))
            Dim lValues As ISelFullSelectedValues = Nothing
            lContext.ValueSource.GetValuesForVariables(lContext.SelectionObject, lSingle, lValues)
            Assert.Equal("ZCOUNTRY", lValues(0).ValueLowExt)
            ' LowFlag Variable marks the low value as a variable reference instead of a literal
            ' key.
            Assert.Equal(SELTLowHighFlag.Variable, lValues(0).LowFlag)
        End Using
    End Sub

    <Fact>
    Public Sub GreaterThanIsOfferedWhenTheServerAllowsIt()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.ValueHelpTool, "0COUNTRY")
            ' The allowed operators are already filled by the info object load in
            ' SelectorServer.Context, and nothing else is loaded.
            Assert.True(lContext.SelectionObject.AllowedOperators.GreaterThan)
        End Using
    End Sub

    <Fact>
    Public Sub VariablesOfAnotherCharacteristicLeaveTheFirstOnesAlone()
        Using New SelectorServer
            ' The cache is cleared first so that neither characteristic's variables come from an
            ' earlier test's cache.
            SELDataCache.ClearCache()
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.VariableFilter, "0COUNTRY")
            Dim lYear As SelContext = SelectorServer.Context(SELTCaller.VariableFilter, "0CALYEAR")
            lContext.ValueSource.LoadVariables(lContext.SelectionObject)
            ' Loading with the 0CALYEAR selection object replaces lContext's list with that
            ' characteristic's single variable. The reload must give four again, so results for
            ' one characteristic must not carry over to the other.
            lContext.ValueSource.LoadVariables(lYear.SelectionObject)
            Assert.Equal(1, lContext.ValueSource.Variables.Count)
            lContext.ValueSource.LoadVariables(lContext.SelectionObject)
            Assert.Equal(4, lContext.ValueSource.Variables.Count)
        End Using
    End Sub

End Class
