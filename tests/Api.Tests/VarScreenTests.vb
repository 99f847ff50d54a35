Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.variablescreen
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.selector.BExSelectorDialog

''' <summary>
''' The variable screen as the add-in's display shows it for a page: values entered in its selector boxes and
''' confirmed with OK.
''' </summary>
<Collection("Server")>
Public Class VarScreenTests

    ''' <summary>The display the add-in hands in: the screen for the query, OK pressed with each value in turn.</summary>
    Private Class ScreenDisplay
        Implements IBExDisplay

        Public Values As String()
        Public ErrorWindows As Integer
        Public Result As DialogResult

        Public Function ShowVariableScreen(ByVal iVariableContainer As BExVariables) As Boolean Implements IBExDisplay.ShowVariableScreen
            iVariableContainer.ParentType = BExVariables.BExParentType.Query
            iVariableContainer.ParentName = "ZSALES_Q002"
            Using lScreen As New BExVarScreen(iVariableContainer)
                lScreen.Show()
                System.Windows.Forms.Application.DoEvents()
                Dim lShown As New HashSet(Of Form)
                Dim lCloser As New Timer With {.Interval = 50}
                AddHandler lCloser.Tick, Sub()
                                             For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                                 If TypeOf lForm Is BExServerError AndAlso lShown.Add(lForm) Then lForm.Close()
                                             Next
                                         End Sub
                lCloser.Start()
                For Each lValue As String In Values
                    Dim lBox As SelUICtrlDDBox = Find(Of SelUICtrlDDBox)(lScreen, Nothing)
                    Find(Of ComboBox)(lBox, "cbxValueHelp").Text = lValue
                    Find(Of Button)(lScreen, "cmdOk").PerformClick()
                    System.Windows.Forms.Application.DoEvents()
                Next
                lCloser.Stop()
                ErrorWindows = lShown.Count
                Result = lScreen.DialogResult
                Return Result = DialogResult.OK
            End Using
        End Function
    End Class

    ''' <summary>The first control of the type (and name, unless Nothing) among the parent's controls, at any depth.</summary>
    Private Shared Function Find(Of T As Control)(ByVal iParent As Control, ByVal iName As String) As T
        For Each lControl As Control In iParent.Controls
            If TypeOf lControl Is T AndAlso (iName Is Nothing OrElse lControl.Name = iName) Then Return CType(lControl, T)
            Dim lFound As T = Find(Of T)(lControl, iName)
            If lFound IsNot Nothing Then Return lFound
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub MandatoryVariableLeftEmptyIsRefused()
        Using New AnalysisServer
            Dim lDisplay As New ScreenDisplay With {.Values = New String() {"", "FR"}}
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q002", "ZSALES_C1", lDisplay)
            Assert.Equal(1, lDisplay.ErrorWindows)
            Assert.Equal(DialogResult.OK, lDisplay.Result)
            lApp.FrontendUpdate()
            Assert.Equal("Overall Result|135.25|11", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

End Class
