' Tests the variable screen through a display object handed to OpenQuery. Each test sets the
' entries to type and says whether Check or the value help is pressed. Afterwards it reads back
' the screen's dialog result, any exception caught and how many server error windows appeared.
' OpenWithCountryList attaches the several-values variable ZCOUNTRYLIST to ZSALES_Q001 only while
' it opens. ZSALES_Q002 brings its own mandatory variable. Each test then checks the grid total
' for the countries entered.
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

        ''' <summary>
        ''' Entries typed in turn, each followed by OK; a later entry can correct one the screen
        ''' refused.
        ''' </summary>
        Public Values As String()
        Public Check As Boolean
        Public ValueHelp As Boolean
        ''' <summary>
        ''' Set when pumping messages after Check or clicking the value help throws;
        ''' ShowVariableScreen then returns False at once.
        ''' </summary>
        Public Failure As Exception
        Public ErrorWindows As Integer
        Public Result As DialogResult

        Public Function ShowVariableScreen(ByVal iVariableContainer As BExVariables) As Boolean Implements IBExDisplay.ShowVariableScreen
            ' The parent is ZSALES_Q002 whatever query is open, also for ZSALES_Q001 in the
            ' country-list tests.
            iVariableContainer.ParentType = BExVariables.BExParentType.Query
            iVariableContainer.ParentName = "ZSALES_Q002"
            Using lScreen As New BExVarScreen(iVariableContainer)
                ' Shown non-modally and pumped once so the test drives the controls itself rather
                ' than waiting in a modal loop.
                lScreen.Show()
                System.Windows.Forms.Application.DoEvents()
                Dim lShown As New HashSet(Of Form)
                ' Every 50 ms closes each server error window once; the HashSet stops a form being
                ' counted twice, so ErrorWindows counts windows, not ticks.
                Dim lCloser As New Timer With {.Interval = 50}
                AddHandler lCloser.Tick, Sub()
                                             For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                                 If TypeOf lForm Is BExServerError AndAlso lShown.Add(lForm) Then lForm.Close()
                                             Next
                                         End Sub
                lCloser.Start()
                For Each lValue As String In Values
                    ' With no name given, the first selector box at any depth.
                    Dim lBox As SelUICtrlDDBox = Find(Of SelUICtrlDDBox)(lScreen, Nothing)
                    Find(Of ComboBox)(lBox, "cbxValueHelp").Text = lValue
                    If Check Then
                        Find(Of Button)(lScreen, "cmdCheck").PerformClick()
                        ' Pumps messages for one second so the check's answer reaches the screen;
                        ' an exception there is recorded and ends the run.
                        Dim lUntil As Date = Date.Now.AddSeconds(1)
                        Try
                            While Date.Now < lUntil
                                System.Windows.Forms.Application.DoEvents()
                            End While
                        Catch ex As Exception
                            Failure = ex
                            Return False
                        End Try
                    End If
                    If ValueHelp Then
                        ' Started before the value help click so it acts once the selector is
                        ' visible: it stops itself, toggles the more/less button and presses OK.
                        Dim lOk As New Timer With {.Interval = 500}
                        AddHandler lOk.Tick, Sub()
                                                 For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                                     If lForm.GetType().Name = "SelUIDialogForm" AndAlso lForm.Visible Then
                                                         lOk.Stop()
                                                         Find(Of Button)(lForm, "btnToggleMoreLess").PerformClick()
                                                         Find(Of Button)(lForm, "btnOK").PerformClick()
                                                     End If
                                                 Next
                                             End Sub
                        lOk.Start()
                        Try
                            Find(Of Button)(Find(Of SelUICtrlDDBox)(lScreen, Nothing), "cmdValueHelp").PerformClick()
                        Catch ex As Exception
                            Failure = ex
                            Return False
                        End Try
                    End If
                    ' For the mandatory test, OK on the empty entry is expected to raise one error
                    ' window and leave the screen open for FR.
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
        ' Depth-first: a control's descendants are searched before its next sibling; Nothing when
        ' no control matches.
        For Each lControl As Control In iParent.Controls
            If TypeOf lControl Is T AndAlso (iName Is Nothing OrElse lControl.Name = iName) Then Return CType(lControl, T)
            Dim lFound As T = Find(Of T)(lControl, iName)
            If lFound IsNot Nothing Then Return lFound
        Next
        Return Nothing
    End Function

    ''' <summary>ZSALES_Q001 opened with the optional several-values variable ZCOUNTRYLIST given to it for the test.</summary>
    Private Shared Function OpenWithCountryList(ByVal iDisplay As ScreenDisplay) As BExApplication
        Dim lCube As DataWarehouseServer.Cube = Nothing
        Dim lQuery As XElement = DataWarehouseServer.Cube.FindQuery("ZSALES_Q001", lCube)
        ' Attached to the stored query only for this open and removed in Finally, even if opening
        ' throws, so other tests see ZSALES_Q001 unchanged.
        lQuery.SetAttributeValue("VARIABLES", "ZCOUNTRYLIST")
        Try
            Return AnalysisServer.OpenQuery("ZSALES_Q001", "ZSALES_C1", iDisplay)
        Finally
            lQuery.SetAttributeValue("VARIABLES", Nothing)
        End Try
    End Function

    <Fact>
    Public Sub SeveralValuesKeepAllOfThemThroughCheck()
        Using New AnalysisServer
            Dim lDisplay As New ScreenDisplay With {.Values = New String() {"DE;FR"}, .Check = True}
            Dim lApp As BExApplication = OpenWithCountryList(lDisplay)
            Assert.Equal(DialogResult.OK, lDisplay.Result)
            ' DE;FR must keep both countries: 200.50+135.25 = 335.75 and 16+11 = 27.
            lApp.FrontendUpdate()
            ' the check's answer, shown again, kept only the last value (France: 135.25)
            Assert.Equal("Overall Result|335.75|27", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

    <Fact>
    Public Sub ValueHelpOnTheCheckedValuesTakesThemBack()
        Using New AnalysisServer
            Dim lDisplay As New ScreenDisplay With {.Values = New String() {"DE;FR"}, .Check = True, .ValueHelp = True}
            Dim lApp As BExApplication = OpenWithCountryList(lDisplay)
            ' the selector's OK could not keep values without sign and operator in its history
            Assert.Null(lDisplay.Failure)
            ' The same two-country total, 335.75 and 27, is expected after the value help took the
            ' checked values back.
            lApp.FrontendUpdate()
            Assert.Equal("Overall Result|335.75|27", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

    <Fact>
    Public Sub WrongValueMarkedBeforeCheckLeavesTheScreenRunning()
        Using New AnalysisServer
            ' Country texts with spaces and a trailing separator instead of keys.
            Dim lDisplay As New ScreenDisplay With {.Values = New String() {"Germany; France;"}, .Check = True}
            OpenWithCountryList(lDisplay)
            ' the mark's blinking on the box the check took away threw in the screen's message loop
            Assert.Null(lDisplay.Failure)
            Assert.Equal(DialogResult.OK, lDisplay.Result)
        End Using
    End Sub

    <Fact>
    Public Sub MandatoryVariableLeftEmptyIsRefused()
        Using New AnalysisServer
            ' An empty entry, then FR: one error window, an accepted screen and France alone,
            ' 135.25 and 11.
            Dim lDisplay As New ScreenDisplay With {.Values = New String() {"", "FR"}}
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q002", "ZSALES_C1", lDisplay)
            Assert.Equal(1, lDisplay.ErrorWindows)
            Assert.Equal(DialogResult.OK, lDisplay.Result)
            lApp.FrontendUpdate()
            Assert.Equal("Overall Result|135.25|11", AnalysisServer.GridText(lApp).Last())
        End Using
    End Sub

End Class
