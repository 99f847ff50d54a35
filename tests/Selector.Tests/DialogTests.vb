' Drives the selector's dialogs and drop-down boxes in a live message loop. Each test arms a
' handler on Application.Idle and then opens a dialog modally; once a form is visible, the handler
' acts on the newest open form after a timer delay. Steps chains several actions 800 ms apart on
' the same form. It records any exception in a list and closes the form so the modal call returns,
' and the test asserts that list is empty before checking the selections handed back. Member,
' Click, SelectRows and MarkSelectionItem reach the dialog's non-public members and its controller
' through reflection.
Imports dramevel.bi.et.selector.BExSelectorDialog

''' <summary>
''' The selector dialogs opened under Xvfb; a handler on System.Windows.Forms.Application.Idle acts as the user.
''' </summary>
<Collection("Server")>
Public Class DialogTests

    ''' <summary>
    ''' Arms a one-shot Idle handler. On each idle pass it looks at the last open form, and once
    ''' that form is visible it unhooks itself so the action is scheduled once. The action then runs
    ''' 1.5 s later from a Tick, that is, on the UI thread while the modal loop is pumping.
    ''' </summary>
    Private Shared Sub WhenShown(ByVal iAction As Action(Of Form))
        ' lHandler is declared before the lambda is assigned so that the lambda can remove itself
        ' by reference.
        Dim lHandler As EventHandler = Nothing
        lHandler = Sub(s, e)
                       Dim lForms As FormCollection = System.Windows.Forms.Application.OpenForms
                       ' The newest open form is taken as the dialog. With no forms, or before
                       ' that form is visible, the pass is skipped and the handler stays hooked
                       ' for the next idle.
                       If lForms.Count = 0 OrElse Not lForms(lForms.Count - 1).Visible Then Exit Sub
                       RemoveHandler System.Windows.Forms.Application.Idle, lHandler
                       Dim lForm As Form = lForms(lForms.Count - 1)
                       ' A Timer with Interval and Tick is the Windows Forms timer, so the action
                       ' runs on the UI thread and not on a pool thread.
                       Dim lTimer As New Timer With {.Interval = 1500}
                       AddHandler lTimer.Tick, Sub(t, a)
                                                   ' The timer is stopped before the action runs, so
                                                   ' the action runs once even if it pumps messages or
                                                   ' shows a nested dialog.
                                                   lTimer.Stop()
                                                   iAction(lForm)
                                               End Sub
                       lTimer.Start()
                   End Sub
        AddHandler System.Windows.Forms.Application.Idle, lHandler
    End Sub

    Private Shared Function Button(ByVal iForm As Form, ByVal iName As String) As Button
        ' Find searches nested controls too. (0) takes the first match and throws if there is
        ' none, and CType fails if the control is not a Button.
        Return CType(iForm.Controls.Find(iName, True)(0), Button)
    End Function

    ''' <summary>Runs the steps one after another on the shown dialog, 800 ms apart; a failing step closes the dialog.</summary>
    Private Shared Sub Steps(ByVal iFailure As List(Of Exception), ByVal ParamArray iSteps As Action(Of Form)())
        ' Only the first step waits for the form to show; RunStep schedules each later step
        ' itself.
        WhenShown(Sub(f) RunStep(f, iFailure, iSteps, 0))
    End Sub

    ''' <summary>
    ''' Runs step iIndex, then arms a new 800 ms timer whose Tick runs the next index. A step that
    ''' throws adds its exception, closes the form and ends the chain, which lets the modal
    ''' ShowSelector or ShowDialog return.
    ''' </summary>
    Private Shared Sub RunStep(ByVal iForm As Form, ByVal iFailure As List(Of Exception), ByVal iSteps As Action(Of Form)(), ByVal iIndex As Integer)
        Try
            iSteps(iIndex)(iForm)
        Catch ex As Exception
            iFailure.Add(ex)
            iForm.Close()
            Exit Sub
        End Try
        ' For example, with three steps index 2 gives 3 >= 3 and the chain stops, so the last step
        ' must close the form itself by pressing OK or Cancel.
        If iIndex + 1 >= iSteps.Length Then Exit Sub
        Dim lTimer As New Timer With {.Interval = 800}
        AddHandler lTimer.Tick, Sub(t, a)
                                    lTimer.Stop()
                                    RunStep(iForm, iFailure, iSteps, iIndex + 1)
                                End Sub
        lTimer.Start()
    End Sub

    ''' <summary>Acts on the next dialog shown (opened from a step); a failure closes it.</summary>
    Private Shared Sub WhenShown(ByVal iFailure As List(Of Exception), ByVal iAction As Action(Of Form))
        ' The action is wrapped so that a failure in a nested dialog opened from a step goes into
        ' the same list and closes only that nested form, letting the step's own modal call
        ' return.
        WhenShown(Sub(f)
                      Try
                          iAction(f)
                      Catch ex As Exception
                          iFailure.Add(ex)
                          f.Close()
                      End Try
                  End Sub)
    End Sub

    ''' <summary>A member of one of the dialog's own (Friend) objects, by name.</summary>
    Private Shared Function Member(ByVal iObject As Object, ByVal iName As String) As Object
        ' DeclaredOnly combined with the walk up BaseType finds private members declared on base
        ' classes, which a lookup on the derived type alone does not return. At each level a
        ' property is tried before a field, and a name found nowhere raises MissingMemberException
        ' with the runtime type's name.
        Const cFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim lType As Type = iObject.GetType()
        While lType IsNot Nothing
            Dim lProperty As Reflection.PropertyInfo = lType.GetProperty(iName, cFlags)
            If lProperty IsNot Nothing Then Return lProperty.GetValue(iObject, Nothing)
            Dim lField As Reflection.FieldInfo = lType.GetField(iName, cFlags)
            If lField IsNot Nothing Then Return lField.GetValue(iObject)
            lType = lType.BaseType
        End While
        Throw New MissingMemberException(iObject.GetType().Name, iName)
    End Function

    ''' <summary>Lets the selector's last fetch thread end (it shows its nodes through Invoke, which fails on a closed dialog).</summary>
    Private Shared Sub AwaitFetch()
        ' The static pThread field of the thread controller is read by reflection, and a null
        ' field or a finished thread returns at once.
        Dim lThread As Threading.Thread = CType(GetType(SelUIDialog).Assembly.GetType("dramevel.bi.et.selector.BExSelectorDialog.SelUIThreadController").GetField("pThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Threading.Thread)
        While lThread IsNot Nothing AndAlso lThread.IsAlive
            ' DoEvents keeps the UI thread pumping while it waits. Otherwise the fetch thread's
            ' Invoke onto the dialog would block on this same thread and the loop would never end.
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Sub Click(ByVal iForm As Form, ByVal iBarItem As String)
        ' The bar item is reached as a member of the form rather than through Controls.Find, and
        ' its PerformClick is called by reflection.
        Dim lItem As Object = Member(iForm, iBarItem)
        lItem.GetType().GetMethod("PerformClick").Invoke(lItem, Nothing)
    End Sub

    Private Shared Sub ChooseTool(ByVal iForm As Form, ByVal iToolType As String)
        Dim lTools As ComboBox = CType(iForm.Controls.Find("cmbTools", True)(0), ComboBox)
        ' Each item's ToolType is compared by its string form with no early exit, so the last
        ' match wins; if nothing matches, the selection stays as it was.
        For i As Integer = 0 To lTools.Items.Count - 1
            If Member(lTools.Items(i), "ToolType").ToString() = iToolType Then lTools.SelectedIndex = i
        Next
    End Sub

    ''' <summary>Marks the rows with these keys in the current tool's table.</summary>
    Private Shared Sub SelectRows(ByVal iForm As Form, ByVal ParamArray iKeys As String())
        ' GetCurrentToolControl is non-public, so it is invoked by reflection, and every ListView
        ' named mTableView under that tool is walked.
        Dim lTool As Control = CType(iForm.GetType().GetMethod("GetCurrentToolControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(iForm, Nothing), Control)
        For Each lView As ListView In lTool.Controls.Find("mTableView", True)
            For Each lItem As ListViewItem In lView.Items
                ' Each row's key is read from Tag.Value.Key. Rows whose key is in iKeys become
                ' selected and every other row is deselected, so earlier marks are cleared.
                lItem.Selected = Array.IndexOf(iKeys, CStr(Member(Member(lItem.Tag, "Value"), "Key"))) >= 0
            Next
        Next
    End Sub

    ''' <summary>Marks the selection's item at this position in the selection list.</summary>
    Private Shared Sub MarkSelectionItem(ByVal iForm As Form, ByVal iIndex As Integer)
        ' A new collection of the selection's own type is built through its parameterless
        ' constructor and given only the item at iIndex. Index 0 is the first item in enumeration
        ' order.
        Dim lSelection As Object = Member(Member(iForm, "Controller"), "Selection")
        Dim lOne As Object = Activator.CreateInstance(lSelection.GetType())
        Dim lItems As New List(Of Object)
        For Each lItem As Object In CType(lSelection, IEnumerable)
            lItems.Add(lItem)
        Next
        ' Assigning the one-item collection to the view's SelectedItems marks exactly that item
        ' and no other.
        lOne.GetType().GetMethod("Add").Invoke(lOne, New Object() {lItems(iIndex)})
        Dim lView As Object = Member(iForm, "mSelectionView")
        lView.GetType().GetProperty("SelectedItems").SetValue(lView, lOne, Nothing)
    End Sub

    <Fact>
    Public Sub ValueHelpDialogReturnsTheChosenValueOnOk()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.ValueHelpTool, "0COUNTRY")
            Dim lValues As ISelFullSelectedValues = Nothing
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            ' ValidateInputString turns the typed "FR" into the selected values that become the
            ' dialog's starting selection.
            lContext.ValueSource.ValidateInputString("FR", lContext.SelectionObject, Nothing, lValues, Nothing, Nothing)
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            lDialog.Selections = lValues
            ' The handler only presses OK, so what comes back is whatever the dialog holds when it
            ' opens.
            WhenShown(Sub(f) Button(f, "btnOK").PerformClick())
            ' ShowSelector blocks in its modal loop, and the handler armed above presses OK inside
            ' it.
            Assert.True(lDialog.ShowSelector())
            Assert.Equal(1, lDialog.Selections.Count)
            Assert.Equal("Germany", lDialog.Selections(0).ValueLowText)
        End Using
    End Sub

    <Fact>
    Public Sub HierarchySelectorReturnsTheChosenHierarchy()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.QueryDefinition, "0COUNTRY")
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            lContext.ValueSource.LoadHierarchies("0COUNTRY", lContext.SelectionObject.Hierarchies)
            Dim lSelector As New SelUIHierarchySelector
            lSelector.SelectorContext = lContext
            Dim lResult As New SelSelectedValues("test")
            lSelector.Selections = lResult
            WhenShown(Sub(f)
                          ' The handler chooses by name and takes the first hierarchy in the list.
                          ' The asserts expect that hierarchy to be REGIONS, with its name flagged
                          ' as a value.
                          CType(f.Controls.Find("rdbHierarchyName", True)(0), RadioButton).Checked = True
                          CType(f.Controls.Find("cmbHierName", True)(0), ComboBox).SelectedIndex = 0
                          Button(f, "btnOK").PerformClick()
                      End Sub)
            Assert.True(lSelector.ShowSelector())
            Assert.Equal(1, lResult.Count)
            Assert.Equal("REGIONS", lResult(0).HierName)
            Assert.Equal(SELTLowHighFlag.Value, lResult(0).HierNameFlag)
        End Using
    End Sub

    <Fact>
    Public Sub HierarchySelectorKeepsTheStoredKeyDateOnOk()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.QueryDefinition, "0COUNTRY")
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            lContext.ValueSource.LoadHierarchies("0COUNTRY", lContext.SelectionObject.Hierarchies)
            Dim lResult As New SelSelectedValues("test")
            ' The stored selection carries a key date in HierDateTo that pressing OK must keep.
            lResult.Add(New SelSelectedValue With {.HierNameFlag = SELTLowHighFlag.Value, .HierName = "REGIONS", .HierDateToFlag = SELTLowHighFlag.Value, .HierDateTo = "20200131"})
            Dim lSelector As New SelUIHierarchySelector
            lSelector.SelectorContext = lContext
            lSelector.Selections = lResult
            ' a time-dependent hierarchy (the stand-in's metadata marks none): the dialog takes it again, showing its key date
            lContext.SelectionObject.GetType().GetProperty("IsTimeDependent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(lContext.SelectionObject, True, Nothing)
            ' The hierarchy dialog is reached through the private pSelHierDialog. Its context is
            ' cleared and set again through late binding, so it takes the selection object after
            ' IsTimeDependent was forced to True.
            Dim lDialog As Object = Member(lSelector, "pSelHierDialog")
            lDialog.SelectorContext = Nothing
            lDialog.SelectorContext = lContext
            WhenShown(Sub(f) Button(f, "btnOK").PerformClick())
            Assert.True(lSelector.ShowSelector())
            Assert.Equal("20200131", lResult(0).HierDateTo)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownSelectorRefusesAnUnknownValue()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.AnalyzerFilter, "0COUNTRY")
            Using lForm As New Form, lBox As New SelUICtrlDDBox
                lForm.Controls.Add(lBox)
                lForm.Show()
                lBox.IsEditable = True
                lBox.SelectorContext = lContext
                Dim lText As ComboBox = CType(lBox.Controls.Find("cbxValueHelp", True)(0), ComboBox)
                ' With "DE;XX" only the known key becomes a selection, giving a count of 1, and
                ' ShowSelector returns False. With "DE;FR" there are two selections and it returns
                ' True.
                lText.Text = "DE;XX"
                Assert.Equal(1, lBox.Selections.Count)
                Assert.False(lBox.ShowSelector())
                lText.Text = "DE;FR"
                Assert.Equal(2, lBox.Selections.Count)
                Assert.True(lBox.ShowSelector())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ValuesGivenToABoxStayItsSelectionWhenRead()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0COUNTRY")
            Dim lValues As ISelFullSelectedValues = Nothing
            lContext.ValueSource.ValidateInputString("DE;FR", lContext.SelectionObject, Nothing, lValues, Nothing, Nothing)
            Using lForm As New Form, lBox As New SelUICtrlDDBox
                lForm.Controls.Add(lBox)
                lForm.Show()
                lBox.SelectorContext = lContext
                lBox.Selections = lValues
                ' the box's text (the values' texts) was checked as typed keys
                Assert.Equal(2, lBox.Selections.Count)
                Assert.True(lBox.ShowSelector())
            End Using
        End Using
    End Sub

    ''' <summary>An editable box of countries on the shown form, this text typed into it.</summary>
    Private Shared Function TypedBox(ByVal iForm As Form, ByVal iText As String) As SelUICtrlDDBox
        ' The box is added and the form shown first; then IsEditable and the context are set, and
        ' the text goes straight into the inner cbxValueHelp combo as typing would. The caller
        ' owns and disposes the form.
        Dim lBox As New SelUICtrlDDBox
        iForm.Controls.Add(lBox)
        iForm.Show()
        lBox.IsEditable = True
        lBox.SelectorContext = SELContextFactory.GetDefaultContext(SELTCaller.AnalyzerFilter, "0COUNTRY")
        lBox.Controls.Find("cbxValueHelp", True)(0).Text = iText
        Return lBox
    End Function

    <Fact>
    Public Sub WrongValueInABoxShowsItsMark()
        Using New SelectorServer
            Using lForm As New Form
                ' "Germany" is typed where keys are expected, so no selection results and the box
                ' adds its mark to the form.
                Dim lBox As SelUICtrlDDBox = TypedBox(lForm, "Germany")
                Assert.Equal(0, lBox.Selections.Count)
                ' Single fails unless exactly one control besides the box sits on the form, and
                ' that control is taken as the mark.
                Dim lMark As Control = lForm.Controls.Cast(Of Control)().Single(Function(c) c IsNot lBox)
                ' the mark lay behind the box it overlaps
                Assert.Same(lMark, lForm.GetChildAtPoint(New Point(lMark.Left + 8, lMark.Top + 8)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ValueHelpOfABoxOpensWithItsButtonsInViewAndItsValuesInTheSelection()
        Using New SelectorServer
            Using lForm As New Form
                Dim lBox As SelUICtrlDDBox = TypedBox(lForm, "DE;FR")
                Assert.Equal(2, lBox.Selections.Count)
                ' lOkLeft starts at -1, so the range assert below also fails if the first step
                ' never ran.
                Dim lOkLeft As Integer = -1
                Dim lSelected As Integer
                Dim lFailure As New List(Of Exception)
                Dim lCut As New List(Of String)
                Steps(lFailure,
                      Sub(f)
                          ' This is OK's left edge in form client coordinates, measured while the
                          ' dialog is still collapsed.
                          lOkLeft = f.PointToClient(Button(f, "btnOK").PointToScreen(Point.Empty)).X
                          ' The controller's selection is counted as the dialog opens; it should
                          ' hold both values typed into the box.
                          lSelected = CType(Member(Member(f, "Controller"), "Selection"), IEnumerable).Cast(Of Object)().Count()
                          ' The toggle expands the dialog so the later steps see the expanded
                          ' layout.
                          Button(f, "btnToggleMoreLess").PerformClick()
                      End Sub,
                      Sub(f)
                          Dim lTool As Control = CType(f.GetType().GetMethod("GetCurrentToolControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing), Control)
                          ' The search group is opened only if it is hidden, so that a search row
                          ' is laid out for the width check in the next step.
                          If Not lTool.Controls.Find("grpSearch", True)(0).Visible Then lTool.GetType().GetMethod("OnToggleSearchDisplay", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lTool, Nothing)
                      End Sub,
                      Sub(f)
                          ' each across in view within every panel around it, up to the form
                          For Each lName As String In New String() {"mValueHelp1", "tbSelection", "lblChangeOrder", "tbMoveDown"}
                              ' Every ancestor up to the form is checked for each named control.
                              Dim lControl As Control = f.Controls.Find(lName, True)(0)
                              Dim lLeft As Integer = lControl.PointToScreen(Point.Empty).X
                              Dim lParent As Control = lControl.Parent
                              While lParent IsNot Nothing
                                  Dim lParentLeft As Integer = lParent.PointToScreen(Point.Empty).X
                                  ' The control's left edge and right edge (left plus Width) must
                                  ' both lie within the ancestor's client width. For example, a
                                  ' parent at x=100 with client width 300 and a control at x=350
                                  ' with width 80 records a cut, because 430 > 400.
                                  If lLeft < lParentLeft OrElse lLeft + lControl.Width > lParentLeft + lParent.ClientSize.Width Then lCut.Add(lName & " in " & lParent.Name)
                                  lParent = lParent.Parent
                              End While
                          Next
                          Button(f, "btnOK").PerformClick()
                      End Sub)
                ' The box's value-help button opens the dialog modally, and the steps armed above
                ' run inside it and end with OK.
                Button(lForm, "cmdValueHelp").PerformClick()
                Assert.Empty(lFailure)
                ' OK started left of the collapsed dialog's edge (its width unscaled to the font)
                Assert.InRange(lOkLeft, 0, Integer.MaxValue)
                ' the box's values were dropped by the dialog taking its context
                Assert.Equal(2, lSelected)
                ' More >>: the pattern field of a search row was cut (the expanded widths unscaled), the Selection
                ' panel's toolbars and Change Order (its parts kept the collapsed panel's 0 px)
                Assert.Empty(lCut)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SelectionOfSingleValuesRangeExclusionAndVariableInTheDialog()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.QueryDefinition, "0COUNTRY")
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            Dim lFailure As New List(Of Exception)
            Steps(lFailure,
                  Sub(f) Button(f, "btnToggleMoreLess").PerformClick(),
                  Sub(f) ChooseTool(f, "SingleValues"),
                  Sub(f)
                      ' DE and FR are added as single values before the tool switches to value
                      ' ranges.
                      SelectRows(f, "DE", "FR")
                      Button(f, "btnAddToSel").PerformClick()
                      ChooseTool(f, "ValueRanges")
                  End Sub,
                  Sub(f)
                      Dim lOperators As ComboBox = CType(f.Controls.Find("cmbOperators", True)(0), ComboBox)
                      For i As Integer = 0 To lOperators.Items.Count - 1
                          ' The Between operator is chosen by its OperatorType, not by its
                          ' position in the list.
                          If CType(Member(lOperators.Items(i), "OperatorType"), SELTOperatorType) = SELTOperatorType.Between Then lOperators.SelectedIndex = i
                      Next
                      ' The bounds GB and US go into the low and high value boxes as typed text.
                      f.Controls.Find("pCtrlLowValSelector", True)(0).Controls.Find("cbxValueHelp", True)(0).Text = "GB"
                      f.Controls.Find("pCtrlHighValSelector", True)(0).Controls.Find("cbxValueHelp", True)(0).Text = "US"
                      Button(f, "btnAddToSel").PerformClick()
                      ' The first selection item is marked and then excluded; the asserts expect
                      ' it to be DE with sign E, while FR keeps I.
                      MarkSelectionItem(f, 0)
                      Click(f, "tbiSelExclude")
                      ChooseTool(f, "Variables")
                  End Sub,
                  Sub(f)
                      SelectRows(f, "ZCOUNTRYLIST")
                      Button(f, "btnAddToSel").PerformClick()
                      Button(f, "btnOK").PerformClick()
                  End Sub)
            Assert.True(lDialog.ShowSelector())
            Assert.Empty(lFailure)
            Dim lValues As ISelFullSelectedValues = lDialog.Selections
            ' The four entries come back in the order they were added: DE, FR, the GB to US range,
            ' and the variable.
            Assert.Equal(4, lValues.Count)
            Assert.Equal("DE", lValues(0).ValueLowExt)
            Assert.Equal("E", lValues(0).ValueSign)
            Assert.Equal("I", lValues(1).ValueSign)
            Assert.Equal("BT", lValues(2).ValueOperator)
            Assert.Equal("US", lValues(2).ValueHighExt)
            Assert.Equal(SELTLowHighFlag.Variable, lValues(3).LowFlag)
            Assert.Equal("ZCOUNTRYLIST", lValues(3).ValueLowExt)
        End Using
    End Sub

    <Fact>
    Public Sub VariableOffsetSetInTheDialog()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.QueryDefinition, "0CALYEAR")
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            Dim lFailure As New List(Of Exception)
            Dim lOffsetAllowed As Boolean
            Steps(lFailure,
                  Sub(f) Button(f, "btnToggleMoreLess").PerformClick(),
                  Sub(f) ChooseTool(f, "Variables"),
                  Sub(f)
                      SelectRows(f, "ZYEAR")
                      Button(f, "btnAddToSel").PerformClick()
                      MarkSelectionItem(f, 0)
                      ' Enabled is read before the click, so the test also shows that an offset is
                      ' offered for the marked variable.
                      lOffsetAllowed = CBool(Member(Member(f, "tbiSelOffset"), "Enabled"))
                      ' The handler is armed before the click because the offset form opens
                      ' modally inside Click. The nested handler sets -1 and confirms.
                      WhenShown(lFailure, Sub(o)
                                              CType(o.Controls.Find("nudOffSetValue", True)(0), NumericUpDown).Value = -1
                                              Button(o, "btnOK").PerformClick()
                                          End Sub)
                      Click(f, "tbiSelOffset")
                      Button(f, "btnOK").PerformClick()
                  End Sub)
            Assert.True(lDialog.ShowSelector())
            Assert.Empty(lFailure)
            Assert.True(lOffsetAllowed)
            Assert.Equal("ZYEAR", lDialog.Selections(0).ValueLowExt)
            ' The offset comes back as the text "-1" in ShiftLow.
            Assert.Equal("-1", lDialog.Selections(0).ShiftLow)
        End Using
    End Sub

    <Fact>
    Public Sub SelectionSavedAsFavouriteThroughTheDialog()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.AnalyzerFilter, "0COUNTRY")
            Dim lValues As ISelFullSelectedValues = Nothing
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            lContext.ValueSource.ValidateInputString("IT;GB", lContext.SelectionObject, Nothing, lValues, Nothing, Nothing)
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            lDialog.Selections = lValues
            Dim lFailure As New List(Of Exception)
            Steps(lFailure,
                  Sub(f)
                      ' The nested handler answers the name dialog, reaching edtName and btnOK as
                      ' members of that form.
                      WhenShown(lFailure, Sub(s)
                                              CType(Member(s, "edtName"), TextBox).Text = "Some countries"
                                              CType(Member(s, "btnOK"), Button).PerformClick()
                                          End Sub)
                      Click(f, "tbiSelSave")
                      ' The saved favourite reloads the favourites view on a fetch thread.
                      AwaitFetch()
                      ' Cancel closes the dialog; the favourite must already be stored by then, as
                      ' the read below shows.
                      Button(f, "btnCancel").PerformClick()
                  End Sub)
            ' The result is not asserted because the dialog ends with Cancel.
            lDialog.ShowSelector()
            Assert.Empty(lFailure)

            ' A fresh context reads the favourites back from the server, so the check does not
            ' rest on the dialog's own objects.
            Dim lRead As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0COUNTRY")
            lRead.ValueSource.LoadFavourites(lRead.SelectionObject, Nothing, "U")
            Assert.Equal(1, lRead.ValueSource.Favourites.Count)
            Assert.Equal("Some countries", lRead.ValueSource.Favourites(0).ValueSetText)
            ' The children of the one favourite are the two countries in the order typed, IT;GB,
            ' so Italy comes first.
            Dim lChildren As ISelPersonalValues = lRead.ValueSource.LoadFavouriteChildren(lRead.SelectionObject, Nothing, lRead.ValueSource.Favourites(0).ValueSetId)
            Assert.Equal(2, lChildren.Count)
            Assert.Equal("Italy", lChildren(0).LowText)
        End Using
    End Sub

    <Fact>
    Public Sub DialogStartingOnAnEmptyHistoryTurnsToTheSingleValues()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.AnalyzerFilter, "0CURRENCY")
            ' The context starts in History mode for 0CURRENCY, and the dialog is expected to turn
            ' to single values.
            lContext.SelectionObject.StartMode = SELTStartMode.History
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            Dim lFailure As New List(Of Exception)
            Dim lTool As String = Nothing
            Steps(lFailure,
                  Sub(f)
                      ' The start-up fetch is awaited so that the controller's current tool has
                      ' settled before it is read.
                      AwaitFetch()
                      lTool = Member(Member(Member(f, "Controller"), "CurrentTool"), "ToolType").ToString()
                      Button(f, "btnCancel").PerformClick()
                  End Sub)
            lDialog.ShowSelector()
            Assert.Empty(lFailure)
            Assert.Equal("SingleValues", lTool)
        End Using
    End Sub

    <Fact>
    Public Sub OffsetTypedBeyondTheIntegerRangeIsKeptAtTheLargest()
        ' The offset form's constructor is non-public, so Activator creates it with NonPublic
        ' binding and the three arguments shown.
        Dim lForm As Form = CType(Activator.CreateInstance(GetType(SelUIFormVariableOffset), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Object() {"ZYEAR", "Year", 0}, Nothing), Form)
        Dim lFailure As New List(Of Exception)
        WhenShown(lFailure, Sub(o)
                                ' typed key by key into the spin box
                                Dim lText As TextBox = o.Controls.Find("nudOffSetValue", True)(0).Controls.OfType(Of TextBox)().Single()
                                lText.Clear()
                                ' The keys are appended one at a time like typing; 3000000000 lies
                                ' above Integer.MaxValue, which is 2147483647.
                                For Each lKey As Char In "3000000000"
                                    lText.AppendText(lKey)
                                Next
                                Button(o, "btnOK").PerformClick()
                            End Sub)
        ' ShowDialog runs the modal loop in which the armed handler types the value and presses
        ' OK.
        lForm.ShowDialog()
        ' OK threw OverflowException: the spin box allowed a trillion, the offset is an Integer
        Assert.Empty(lFailure)
        ' OffsetValue, read by reflection, must hold the largest Integer rather than the typed
        ' value.
        Assert.Equal(Integer.MaxValue, CInt(Member(lForm, "OffsetValue")))
    End Sub

End Class
