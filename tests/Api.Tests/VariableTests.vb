' Drives the variable container of query ZSALES_Q002 against the test server. SubmittingDisplay is
' handed to OpenQuery and, when the variable screen is due, fills ZCOUNTRY through Enter and
' submits it; Value reads the entered value back. The tests cover a filtering submission, a
' refused value, message indexing, variables set from a table and a saved variant loaded again.
' The "Server" collection keeps xUnit from running these tests in parallel with the other tests
' that use the server.
Imports dramevel.bi.et.analyzer.api.variables

''' <summary>
''' Variables of a query (ZSALES_Q002 has the mandatory ZCOUNTRY) submitted through the variable container and
''' kept in variants, as the variable screen calls them.
''' </summary>
<Collection("Server")>
Public Class VariableTests

    ''' <summary>The display the add-in hands in, entering one value for the variables as the screen would.</summary>
    Private Class SubmittingDisplay
        Implements IBExDisplay

        ''' <summary>
        ''' Country key entered for ZCOUNTRY; each test sets it through the object initializer
        ''' before calling OpenQuery.
        ''' </summary>
        Public Value As String

        ''' <summary>
        ''' Returns True only if SubmitVariables reports no messages, so an unknown key such as "XX"
        ''' makes it return False.
        ''' </summary>
        Public Function ShowVariableScreen(ByVal iVariableContainer As BExVariables) As Boolean Implements IBExDisplay.ShowVariableScreen
            iVariableContainer.ParentType = BExVariables.BExParentType.Query
            iVariableContainer.ParentName = "ZSALES_Q002"
            Enter(iVariableContainer, Value)
            Return iVariableContainer.SubmitVariables().Messages.Count = 0
        End Function
    End Class

    Private Shared Sub Enter(ByVal iVariables As BExVariables, ByVal iValue As String)
        ' Builds one value for ZCOUNTRY from the variable's own name and handle, with the key
        ' carried in LowInt.
        Dim lVariable As BExVariable = CType(iVariables.SingleVariables("ZCOUNTRY"), BExVariable)
        Dim lValue As New BExValues.VariableValue
        lValue.VarID = lVariable.Name
        lValue.VarHandle = lVariable.Handle
        lValue.LowInt = iValue
        lVariable.VariableValues.SetValue(lValue)
    End Sub

    ''' <summary>
    ''' Reads LowInt of the first value, so it needs ZCOUNTRY to hold at least one value.
    ''' </summary>
    Private Shared Function Value(ByVal iVariables As BExVariables) As String
        Return CType(iVariables.SingleVariables("ZCOUNTRY"), BExVariable).VariableValues.Item(0).GetValue.LowInt
    End Function

    <Fact>
    Public Sub SubmittedVariableFiltersTheResult()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q002", "ZSALES_C1", New SubmittingDisplay With {.Value = "FR"})
            ' The expected rows are the French figures only: 95.25 + 40.00 = 135.25 and 8 + 3 = 11
            ' in the overall result.
            lApp.FrontendUpdate()
            Assert.Equal(New String() {
                "Calendar Year|Revenue|Quantity",
                "2025|95.25|8",
                "2026|40.00|3",
                "Overall Result|135.25|11"}, AnalysisServer.GridText(lApp))
            ' After a successful submission the container no longer reports the variable screen as
            ' needed.
            Assert.False(lApp.VariableContainer.Neccessary)
        End Using
    End Sub

    <Fact>
    Public Sub UnknownValueIsRefusedAndNothingSubmitted()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q002", "ZSALES_C1", New SubmittingDisplay With {.Value = "XX"})
            ' CheckVariables returns a container whose one message is the refusal of "XX".
            Dim lVariables As BExVariables = lApp.VariableContainer.CheckVariables()
            Assert.Equal(1, lVariables.Messages.Count)
            lApp.FrontendUpdate()
            ' The overall result of 745.75 and 53 is larger than the French 135.25 and 11, so the
            ' refused value filtered nothing.
            Assert.Equal("Overall Result|745.75|53", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

    <Fact>
    Public Sub EachMessageIsReachedByPosition()
        ' The typed Nothing selects the constructor overload that takes a server message table.
        Dim lMessages As New BExMessages(CType(Nothing, RSR_XLS_RFC.BICS_PROV_T_MESSAGE))
        ' One message comes from deserialized server data and one from the front end; indexes 0
        ' and 1 must return them in the order they were added.
        lMessages.CreateFromDeSer(New BExDeSer_Message() {New BExDeSer_Message With {.MSGTY = "W", .TEXT = "server"}})
        lMessages.AddFrontEndMessage("1", "front end", BExMessage.MessageType.Warning, "")
        Dim lTexts As New List(Of String)
        For i As Integer = 0 To lMessages.Count - 1
            lTexts.Add(lMessages(i).Text)
        Next
        Assert.Equal(New String() {"server", "front end"}, lTexts.ToArray())
    End Sub

    <Fact>
    Public Sub EachVariableSetFromATableKeepsOnlyItsOwnValue()
        ' The table gets 20 unnamed columns; each row carries the variable name in column 0, its
        ' value in column 5 and empty strings in every other cell.
        Dim lTable As New System.Data.DataTable
        For i As Integer = 0 To 19
            lTable.Columns.Add()
        Next
        For Each lName As String In {"ZVAR1", "ZVAR2"}
            Dim lRow As System.Data.DataRow = lTable.NewRow()
            For i As Integer = 0 To 19
                lRow(i) = ""
            Next
            lRow(0) = lName
            lRow(5) = lName & "_VALUE"
            lTable.Rows.Add(lRow)
        Next
        Dim lApp As New BExApplication
        lApp.SetVariables(lTable)
        ' Two rows are loaded, and ZVAR2 must end up with its own value alone, not with ZVAR1's as
        ' well.
        Dim lValues As BExValues = CType(lApp.VariableContainer.SingleVariables("ZVAR2"), BExVariable).VariableValues
        Assert.Equal(1, lValues.Count())
        Assert.Equal("ZVAR2_VALUE", lValues.Item(0).GetValue.LowInt)
    End Sub

    <Fact>
    Public Sub SaveAndLoadVariant()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q002", "ZSALES_C1", New SubmittingDisplay With {.Value = "FR"})
            Dim lVariables As BExVariables = lApp.VariableContainer
            ' The variant is saved while ZCOUNTRY still holds FR, as submitted by the display when
            ' the query was opened.
            lVariables.SaveVariant("France only")
            Enter(lVariables, "IT")
            lVariables.SubmitVariables()
            Assert.Equal("IT", Value(lVariables))

            ' LoadVariants fills Variants keyed by a technical name, so the description "France
            ' only" appears under FRANCE_ONLY.
            lVariables.LoadVariants()
            Assert.Equal("France only", lVariables.Variants("FRANCE_ONLY"))
            ' Applying the variant brings FR back over the submitted IT.
            lVariables.SetVariant("FRANCE_ONLY")
            Assert.Equal("FR", Value(lVariables))
        End Using
    End Sub

End Class
