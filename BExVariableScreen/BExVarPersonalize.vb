' Lets the user move variables between an available list and a personalized list, set their
' selections, and write the result back to the variable screen. The constructor stores the
' variable container, the hashtable of selections and the variable screen, and Load fills the two
' list views. Each row's Tag carries a VariableSelections pair, and every move, edit and the Ok
' commit reads and rewrites that Tag. Most variable types get their selections from the selector
' dialog in InvokeSelector, while INT variables are edited inline in a text box. On Ok the
' container is rebuilt through PersonalizeVariable and DeletePersonalizeVariable and handed to the
' variable screen.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common
Imports dramevel.bi.et.selector
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.selector.api

Partial Public NotInheritable Class BExVarPersonalize
    Inherits Form

    ''' <summary>
    ''' Designer constructor; it does not call Init or set pVariables, so Load leaves both lists
    ''' empty when the form is built this way.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Working constructor: the three arguments must be stored before Init runs, because Init reads
    ''' pVariables.Application to set the checkbox. Init runs here, after InitializeComponent has
    ''' created the controls and before the Load event fills the lists.
    ''' </summary>
    Friend Sub New(ByVal iVariableContainer As BExVariables, ByVal iVarSelections As Hashtable, ByVal iVarScreen As BExVarScreen)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        pVariables = iVariableContainer
        pSelections = iVarSelections
        pTechnicalNames = True
        pVarScreen = iVarScreen
        Init()

    End Sub

    ''' <summary>
    ''' Pairs a variable with its pending selections; it is the value stored in every row's Tag and
    ''' the value type held in pSelections. Being a Structure, a CType from Tag yields a copy, so
    ''' any change only takes effect once the structure is assigned back to the Tag.
    ''' </summary>
    Friend Structure VariableSelections
        Friend Variable As BExVariable
        Friend Selections As ISelFullSelectedValues
    End Structure

    Private pVariables As BExVariables
    Private pTechnicalNames As Boolean
    ''' <summary>
    ''' Keyed by BExVariable object; each value is cast to VariableSelections when read.
    ''' </summary>
    Private pSelections As Hashtable
    Private pVarScreen As BExVarScreen

    Private pDisplayMode As BExTechTextDisplay.DisplayMode

    ''' <summary>
    ''' Inline-edit state: the row under the last mouse-down, its click point, the column chosen for
    ''' editing and its text before the edit.
    ''' </summary>
    Private pSelectedItem As ListViewItem
    Private pX As Integer
    Private pY As Integer
    Private pSubItemSelected As Integer
    Private pSubItemText As String

    Private Sub BExVarPersonalize_Load(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Load

        If Not pVariables Is Nothing Then
            Dim lItem As ListViewItem
            For Each lVariable As BExVariable In pVariables
                Dim lDisplayItem() As String
                ' Personalized = 0 sends the variable to the available list with the selections
                ' held in pSelections. Any other value sends it to the personalized list, with a
                ' Tag rebuilt from the values already stored on the variable.
                If lVariable.Personalized = 0 Then
                    ReDim lDisplayItem(1)
                    lDisplayItem(0) = lVariable.Text
                    lDisplayItem(1) = Me.GetSelectedValues(lVariable)
                    lItem = New ListViewItem(lDisplayItem)
                    lItem.Tag = pSelections(lVariable)
                    Me.ltvAvailableVariables.Items.AddRange(New ListViewItem() {lItem})
                Else
                    ReDim lDisplayItem(1)
                    lDisplayItem(0) = lVariable.Text
                    lDisplayItem(1) = Me.GetValues(lVariable)
                    lItem = New ListViewItem(lDisplayItem)
                    lItem.Tag = Me.SetNewTag(lVariable)
                    Me.ltvPersonalizedVariables.Items.AddRange(New ListViewItem() {lItem})
                End If
            Next
            ' Rewrites column 0 of both lists in the current display mode, replacing the plain
            ' Text set above.
            Me.SetTechnicalNames()
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            Dim lURL As String = Nothing
            'Structure of Enum: (Documentation,Release_Notes,Update_System_ConfigurationDoc,Update_System_ErrorLog,Update_System_ReturnLog,Update_System_CustomerProblemMessage)
            lURL = Communication.BExURLServices.GetDocuUrl(Communication.BExURLServices.BExTopic.Documentation, "", Nothing)
            ' Opens the documentation URL with the system's default handler; any failure is only
            ' traced, and the form stays open.
            System.Diagnostics.Process.Start(lURL)
        Catch lException As Exception
            Trace.WriteLine("Failed in invoking the help")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdModifySelections_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdModifySelections.Click
        If Me.ltvPersonalizedVariables.SelectedItems.Count > 0 Then
            Dim lVariableSelections As VariableSelections = CType(Me.ltvPersonalizedVariables.SelectedItems(0).Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            ' INT variables are edited inline by double-click, and VTY_STRING variables get no
            ' selector here; every other type opens the selector dialog.
            If Not (lVariable.VarType = BExVariable.VariableType.INT) And Not (lVariable.VarType = BExVariable.VariableType.VTY_STRING) Then
                Dim lSelections As ISelFullSelectedValues = Me.InvokeSelector(lVariable)
                Dim lString As String = ""
                ' Nothing means the dialog was cancelled or returned no values, and the row is
                ' then left untouched.
                If Not lSelections Is Nothing Then
                    lVariableSelections = New VariableSelections
                    With lVariableSelections
                        .Variable = lVariable
                        .Selections = lSelections
                    End With
                    ' The new structure must be written back to the Tag; otherwise the Ok handler
                    ' would still see the old selections.
                    Me.ltvPersonalizedVariables.SelectedItems(0).Tag = lVariableSelections
                    For Each lSelection As ISelFullSelectedValue In lSelections
                        If lSelection.ValueLowText Is Nothing OrElse lSelection.ValueLowText = "" Then
                            lString &= ";" + lSelection.ValueLowInt
                        Else
                            lString &= ";" + lSelection.ValueLowText
                        End If
                    Next
                    ' Each value is prefixed with ";", so a result of one character means only
                    ' empty values were returned, and the old display text is kept. Example:
                    ' values "A" and "B" build ";A;B", which is shown as "A;B".
                    If lString.Length > 1 Then
                        Me.ltvPersonalizedVariables.SelectedItems(0).SubItems(1).Text = lString.Substring(1)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmdMoveLeft_Click(ByVal iSender As System.Object, ByVal iEventargs As System.EventArgs) Handles cmdMoveLeft.Click
        Me.MoveLeft()
    End Sub

    Private Sub cmdMoveRight_Click(ByVal iSender As System.Object, ByVal iEventargs As System.EventArgs) Handles cmdMoveRight.Click
        Me.MoveRight()
    End Sub

    Private Sub cmdOk_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdOk.Click
        Dim lListViewItem As System.Windows.Forms.ListViewItem
        Dim lDeleted As New ArrayList

        ' The checkbox setting is saved before the lists are processed.
        pVariables.Application.ShowPersVariable = Me.chkShowInVarScreen.Checked

        Dim lSelections As ISelFullSelectedValues
        Dim lSelection As ISelFullSelectedValue

        ' 1. Variables to be personalized
        For Each lListViewItem In Me.ltvPersonalizedVariables.Items
            ' Only process variables with selection
            If Trim(lListViewItem.SubItems(1).Text) <> "" Then
                Dim lVariableSelections As VariableSelections
                Dim lVariable As BExVariable
                lVariableSelections = CType(lListViewItem.Tag, VariableSelections)
                lVariable = lVariableSelections.Variable
                lVariableSelections = CType(lListViewItem.Tag, VariableSelections)
                lSelections = lVariableSelections.Selections
                If Not lSelections Is Nothing AndAlso lSelections.Count > 0 Then
                    ' The variable's stored values are replaced, not merged. Only the operator,
                    ' sign, the two int fields, the name and the handle are copied into each new
                    ' value; the text fields are not.
                    lVariable.VariableValues.RemoveAll()
                    For Each lSelection In lSelections
                        Dim lValue As New BExValues.VariableValue
                        With lValue
                            .HighInt = lSelection.ValueHighInt
                            .LowInt = lSelection.ValueLowInt
                            .Operator = lSelection.ValueOperator
                            .Sign = lSelection.ValueSign
                            .VarID = lVariable.Name
                            .VarHandle = lVariable.Handle
                        End With
                        lVariable.VariableValues.SetValue(lValue)
                        ' Collects the names that are passed to PersonalizeVariable; a variable
                        ' with several selections adds its name once per selection.
                        lDeleted.Add(lVariable.Name)
                    Next
                End If
            End If
        Next

        If lDeleted.Count > 0 Then
            ' PersonalizeVariable returns the container to use from here on, so pVariables is
            ' reassigned before the second loop calls DeletePersonalizeVariable on it.
            pVariables = pVariables.PersonalizeVariable(lDeleted)
        End If

        For Each lListViewItem In Me.ltvAvailableVariables.Items
            ' Only process variables with selection
            If Trim(lListViewItem.SubItems(1).Text) <> "" Then
                Dim lVariableSelections As VariableSelections
                Dim lVariable As BExVariable
                lVariableSelections = CType(lListViewItem.Tag, VariableSelections)
                lVariable = lVariableSelections.Variable
                lVariableSelections = CType(lListViewItem.Tag, VariableSelections)
                lSelections = lVariableSelections.Selections
                ' Only rows whose variable is currently personalized, meaning rows moved back from
                ' the right list, are processed here. Rows that were always available keep their
                ' values.
                If lVariable.Personalized <> 0 Then
                    If Not lSelections Is Nothing AndAlso lSelections.Count > 0 Then
                        lVariable.VariableValues.RemoveAll()
                        For Each lSelection In lSelections
                            Dim lValue As New BExValues.VariableValue
                            With lValue
                                .HighInt = lSelection.ValueHighInt
                                .LowInt = lSelection.ValueLowInt
                                .Operator = lSelection.ValueOperator
                                .Sign = lSelection.ValueSign
                                .VarID = lVariable.Name
                                .VarHandle = lVariable.Handle
                            End With
                            lVariable.VariableValues.SetValue(lValue)
                        Next
                    End If

                    If Not lVariable Is Nothing Then
                        ' Each call returns a new container reference, which replaces pVariables
                        ' in turn.
                        pVariables = pVariables.DeletePersonalizeVariable(lVariable.Name)
                    End If
                End If
            End If
        Next

        ' The variable screen only receives the changes when Ok is pressed; Cancel closes the form
        ' without touching it.
        pVarScreen.VariableContainer = pVariables
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SetTechnicalNames()
    End Sub

    Private Function GetSelectedValues(ByVal iVariable As BExVariable) As String
        Dim lSelectedValues As String = ""
        ' A variable with no entry in the hashtable unboxes to a structure whose Selections is
        ' Nothing, so the method then returns Nothing.
        Dim lVariableSelections As VariableSelections = CType(Me.pSelections(iVariable), VariableSelections)
        Dim lSelections As ISelFullSelectedValues = lVariableSelections.Selections
        If Not lSelections Is Nothing AndAlso lSelections.Count > 0 Then
            Dim lSelection As ISelFullSelectedValue
            For Each lSelection In lSelections
                ' A "BT" selection is shown as a range built from its low and high texts. Any
                ' other operator shows the low text, or the int value when the low text is empty.
                ' Example: EQ "A" followed by BT "1"/"5" gives "A;1 - 5".
                If lSelection.ValueOperator = "BT" Then
                    lSelectedValues &= ";" + lSelection.ValueLowText + " - " + lSelection.ValueHighText
                Else
                    If lSelection.ValueLowText = "" Then
                        lSelectedValues &= ";" + lSelection.ValueLowInt
                    Else
                        lSelectedValues &= ";" + lSelection.ValueLowText
                    End If
                End If
            Next
            If lSelectedValues.Length > 1 Then
                Return lSelectedValues.Substring(1)
            Else
                Return ""
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the display text for already-personalized variables from the values stored on the
    ''' variable. It joins them with "," whereas the other display builders use ";"; for example,
    ''' low texts "X" and "Y" give "X,Y".
    ''' </summary>
    Private Function GetValues(ByVal iVariable As BExVariable) As String
        Dim lValues As String = ""
        For Each lValue As BExValue In iVariable.VariableValues
            If lValue.GetValue.VarLowText Is Nothing OrElse lValue.GetValue.VarLowText = "" Then
                lValues &= "," & lValue.GetValue.LowInt
            Else
                lValues &= "," & lValue.GetValue.VarLowText
            End If
        Next
        If lValues.Length > 1 Then
            Return lValues.Substring(1)
        Else
            Return ""
        End If
    End Function

    Private Sub Init()
        Me.lblAvailableVariables.Text = BExVariableTexts.AvailableVariables
        Me.lblPersonalizedVariables.Text = BExVariableTexts.PersonalizedVariables
        Me.cmdOk.Text = BExVariableTexts.Ok
        Me.cmdCancel.Text = BExVariableTexts.Cancel
        Me.cmdHelp.Text = BExVariableTexts.Help
        ' The two texts are concatenated directly, with no separator added here.
        Me.lblPersonalize.Text = BExVariableTexts.YouCanPersonalizeSingleVariablesWithASpecificSelection + BExVariableTexts.PersonalizedVariablesDoNotAppearOnAnyVariableScreensAnymore
        Me.cmdModifySelections.Text = BExVariableTexts.ModifySelections
        Me.Text = BExVariableTexts.PersonalizeVariables
        Me.clhAvailSelections.Text = BExVariableTexts.Selections
        Me.clhAvailVarDesc.Text = BExVariableTexts.Description
        Me.clhPersSelections.Text = BExVariableTexts.Selections
        Me.clhPersVarDesc.Text = BExVariableTexts.Description
        ' Stays disabled until SelectedIndexChanged finds a non-INT variable selected in the
        ' personalized list.
        Me.cmdModifySelections.Enabled = False
        Me.chkShowInVarScreen.Text = BExVariableTexts.ShowPersonalizedVariablesInVariableScreen
        Me.chkShowInVarScreen.Checked = pVariables.Application.ShowPersVariable

        ' Set tooltips
        Me.SetToolTip()

        ' Baseline width for ResizeControls; until it is set, ResizeControls computes no factor
        ' and scales nothing.
        pWidth = Me.Width
        ' The two arrow images come from the shared image list by fixed index.
        Me.pcbMoveRight.Image = BExSharedImageList.SmallImageList.Images(20)
        Me.pcbMoveLeft.Image = BExSharedImageList.SmallImageList.Images(19)

    End Sub

    Private Function InvokeSelector(ByVal iVariable As BExVariable) As ISelFullSelectedValues
        Dim llanguage As String = Nothing

        If llanguage Is Nothing Then
            llanguage = ""
        End If

        Try
            ' The context is built for the variable's InfoObject (ObjectName) and is then shaped
            ' by the variable type and parameter selection below.
            Dim lSelContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.BExVariables, iVariable.ObjectName, llanguage)

            If iVariable.VarType = BExVariable.VariableType.CHAR_NAME Then
                ' Single value allows one value and no ranges, interval allows exactly one range,
                ' and any other parameter selection opens the full selector with multiple values
                ' and no ranges or hierarchy nodes.
                If iVariable.ParameterSelection = BExVariable.VariableParameterSelection.SINGLE_VALUE Then
                    lSelContext.SelectorType = SELTSelectorType.SIMPLE
                    lSelContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.SINGLE
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                    lSelContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
                ElseIf iVariable.ParameterSelection = BExVariable.VariableParameterSelection.INTERVAL Then
                    lSelContext.SelectorType = SELTSelectorType.SIMPLE
                    lSelContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NONE
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                    lSelContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.SINGLE
                Else
                    lSelContext.SelectorType = SELTSelectorType.FULL
                    lSelContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.MULTIPLE
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                    lSelContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
                End If
            ElseIf iVariable.VarType = BExVariable.VariableType.HIERARCHY_NAME Then
                ' Hierarchy variables only ever select nodes, so value and range multiplicity are
                ' both forced to NONE whichever branch runs.
                If iVariable.ParameterSelection = BExVariable.VariableParameterSelection.MULTIPLE_HIER_NODE Then
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.MULTIPLE
                    lSelContext.SelectorType = SELTSelectorType.FULL
                ElseIf iVariable.ParameterSelection = BExVariable.VariableParameterSelection.SINGLE_VALUE Then
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.SINGLE
                End If
                lSelContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NONE
                lSelContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
            ElseIf iVariable.VarType = BExVariable.VariableType.DPL_VARIABLE Then
                lSelContext.SelectorType = SELTSelectorType.SIMPLE
                ' DPL variables take their values from hierarchy metadata rather than from the
                ' default value source.
                lSelContext.ValueSource = New SelHierMetaData
            End If
            ' The variable's session handle is passed through, and values are read on demand;
            ' MetaDataLoaded is cleared below so the dialog loads metadata itself.
            lSelContext.SelectionObject.SessionHandle = iVariable.Handle
            lSelContext.SelectionObject.ReadMode = SELTReadMode.ON_DEMAND
            Dim lSelectorResult As Boolean
            Dim lSelector As New BExSelectorDialog.SelUIDialog

            lSelector.SelectorContext = lSelContext
            lSelector.SelectorContext.SelectionObject.MetaDataLoaded = False

            'Need to fill the existing selections here.
            Dim lExistingSel As ISelFullSelectedValues = New SelSelectedValues("dummy")
            lSelector.Selections = New SelSelectedValues("dummy")


            Dim lValue As BExValue
            ' Pre-fills the dialog with the variable's stored values, each marked as a LOW entry
            ' for the variable's InfoObject, so the user edits the current selection instead of
            ' starting empty.
            For Each lValue In iVariable.VariableValues
                Dim lSelection As ISelFullSelectedValue = lSelContext.Selections.CreateSelectedValue
                lSelection.LowFlag = SELTLowHighFlag.LOW
                lSelection.ValueHighInt = lValue.GetValue.HighInt
                lSelection.ValueLowInt = lValue.GetValue.LowInt
                lSelection.ValueLowText = lValue.GetValue.VarLowText
                lSelection.ValueHighText = lValue.GetValue.VarHighText
                lSelection.ValueHighExt = lValue.GetValue.VarHighExt
                lSelection.ValueLowExt = lValue.GetValue.VarLowExt
                lSelection.InfoObjectName = iVariable.ObjectName
                lSelection.ValueSign = lValue.GetValue.Sign
                lSelection.ValueOperator = lValue.GetValue.Operator
                lExistingSel.Add(lSelection)
            Next
            lSelector.Selections = lExistingSel
            lSelectorResult = lSelector.ShowSelector()


            ' Only a confirmed dialog with at least one selection returns values; cancelling or
            ' clearing everything falls through to Nothing.
            If lSelectorResult Then
                If Not lSelector.Selections Is Nothing AndAlso lSelector.Selections.Count > 0 Then
                    Return lSelector.Selections
                Else
                    Return Nothing
                End If
            End If
        Catch lException As BExApplication.BExConnectionLostException
            ' A lost connection is reported to whoever opened this form: the result is Abort and
            ' the exception is placed in Tag. On a form shown with ShowDialog, setting
            ' DialogResult also closes it.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Tag = lException
        End Try
        Return Nothing
    End Function

    Private Sub ltvPersonalizedVariables_DoubleClick(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles ltvPersonalizedVariables.DoubleClick
        ' pX comes from the preceding MouseDown. The loop adds up column widths until the click
        ' lies inside one; on exit, lColumnEnd holds that column's left edge. Example: with widths
        ' 150 and 200 and pX = 220, column 0 fails (220 is not below 150), the end moves to 150
        ' and the width to 350, and column 1 matches.
        Dim lColumnStart As Integer = pX
        Dim lColumnEnd As Integer = 0
        Dim lWidth As Integer
        Dim i As Integer

        lWidth = Me.ltvPersonalizedVariables.Columns(0).Width

        Dim lVariableSelections As VariableSelections = CType(Me.pSelectedItem.Tag, VariableSelections)
        Dim lVariable As BExVariable = lVariableSelections.Variable
        ' Inline editing is only offered for INT variables; other types use the Modify button.
        If lVariable.VarType <> BExVariable.VariableType.INT Then Exit Sub

        pSubItemSelected = 0
        For i = 0 To Me.ltvPersonalizedVariables.Columns.Count - 1
            If lColumnStart > lColumnEnd AndAlso lColumnStart < lWidth Then
                pSubItemSelected = i
                pSubItemText = Me.pSelectedItem.SubItems(pSubItemSelected).Text
                Exit For
            Else
                lColumnEnd = lWidth
                If i + 1 < Me.ltvPersonalizedVariables.Columns.Count Then lWidth += Me.ltvPersonalizedVariables.Columns(i + 1).Width
            End If
        Next

        ' Column 0 holds the description and is never edited; a click there, or one outside every
        ' column, leaves the editor hidden.
        If pSubItemSelected = 0 Then
            Exit Sub
        End If

        Me.txtValue.Size = New Size(Me.ltvPersonalizedVariables.Columns(pSubItemSelected).Width, Me.pSelectedItem.Bounds.Bottom - Me.pSelectedItem.Bounds.Top)
        ' The text box is placed over the clicked cell by adding the list view's position to the
        ' column offset and to the row bounds, and it is sized to the column width and row height.
        Me.txtValue.Location = New Point(Me.ltvPersonalizedVariables.Location.X + lColumnEnd, Me.ltvPersonalizedVariables.Location.Y + Me.pSelectedItem.Bounds.Y)
        Me.txtValue.Show()
        Me.txtValue.Text = pSubItemText
        Me.txtValue.SelectAll()
        Me.txtValue.Focus()

    End Sub

    Private Sub ltvPersonalizedVariables_MouseDown(ByVal iSender As System.Object, ByVal iEventArgs As System.Windows.Forms.MouseEventArgs) Handles ltvPersonalizedVariables.MouseDown
        ' Records the row and point that the following DoubleClick and the text box handlers
        ' depend on; GetItemAt gives Nothing when the click is not on a row.
        Me.pSelectedItem = Me.ltvPersonalizedVariables.GetItemAt(iEventArgs.X, iEventArgs.Y)
        Me.pX = iEventArgs.X
        Me.pY = iEventArgs.Y
    End Sub

    Private Sub ltvPersonalizedVariables_SelectedIndexChanged(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles ltvPersonalizedVariables.SelectedIndexChanged
        If Me.ltvPersonalizedVariables.SelectedItems.Count > 0 Then
            Dim lVariableSelections As VariableSelections = CType(Me.ltvPersonalizedVariables.SelectedItems(0).Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            ' The Modify button is offered for every non-INT variable, matching the inline editor,
            ' which accepts only INT variables.
            If lVariable.VarType <> BExVariable.VariableType.INT Then
                Me.cmdModifySelections.Enabled = True
            Else
                Me.cmdModifySelections.Enabled = False
            End If
        Else
            Me.cmdModifySelections.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves only the first selected row from the personalized list to the available list. The Tag
    ''' object travels with it, so the pending selections survive, and Ok later unpersonalizes the
    ''' variable if it was personalized.
    ''' </summary>
    Private Sub MoveLeft()
        If Me.ltvPersonalizedVariables.SelectedItems.Count > 0 Then
            Dim lVariableSelections As VariableSelections = CType(Me.ltvPersonalizedVariables.SelectedItems(0).Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            Dim lNewDisplay_Item As ListViewItem
            Dim lDisplayItem(1) As String
            lDisplayItem(0) = Me.ltvPersonalizedVariables.SelectedItems(0).SubItems(0).Text
            lDisplayItem(1) = Me.ltvPersonalizedVariables.SelectedItems(0).SubItems(1).Text
            lNewDisplay_Item = New ListViewItem(lDisplayItem)
            lNewDisplay_Item.Tag = Me.ltvPersonalizedVariables.SelectedItems(0).Tag
            Me.ltvAvailableVariables.Items.AddRange(New ListViewItem() {lNewDisplay_Item})
            Me.ltvPersonalizedVariables.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveLeft: the first selected available row is moved to the personalized list along
    ''' with its Tag and its display texts.
    ''' </summary>
    Private Sub MoveRight()
        If Me.ltvAvailableVariables.SelectedItems.Count > 0 Then
            Dim lVariableSelections As VariableSelections = CType(Me.ltvAvailableVariables.SelectedItems(0).Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            Dim lNewDisplay_Item As ListViewItem
            Dim lDisplayItem(1) As String
            lDisplayItem(0) = Me.ltvAvailableVariables.SelectedItems(0).SubItems(0).Text
            lDisplayItem(1) = Me.ltvAvailableVariables.SelectedItems(0).SubItems(1).Text
            lNewDisplay_Item = New ListViewItem(lDisplayItem)
            lNewDisplay_Item.Tag = Me.ltvAvailableVariables.SelectedItems(0).Tag
            Me.ltvPersonalizedVariables.Items.AddRange(New ListViewItem() {lNewDisplay_Item})
            Me.ltvAvailableVariables.SelectedItems(0).Remove()
        End If

    End Sub

    ''' <summary>
    ''' Reacts only to the left mouse button, released over the arrow image.
    ''' </summary>
    Private Sub pcbMoveLeft_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcbMoveLeft.MouseUp
        'left button is pressed
        If e.Button = MouseButtons.Left Then
            Me.MoveLeft()
        End If
    End Sub

    Private Sub pcbMoveRight_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcbMoveRight.MouseUp
        'left button is pressed
        If e.Button = MouseButtons.Left Then
            Me.MoveRight()
        End If
    End Sub

    Private Sub pcbTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Raised by the technical-name display control; the mode is stored first because
    ''' SetDisplayStyles reads it while the rows are relabelled.
    ''' </summary>
    Private Sub SetDisplayMode(ByVal iMode As BExTechTextDisplay.DisplayMode) Handles BExTechTextDisplay1.DisplayModeChanged
        'Update the global display mode
        pDisplayMode = iMode
        SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Formats a description and its key according to pDisplayMode. Example with text "Year" and
    ''' key "K1": Key gives "K1", KeyText gives "[K1] Year", Text gives "Year", TextKey gives "Year
    ''' [K1]". Any other mode returns Nothing.
    ''' </summary>
    Private Function SetDisplayStyles(ByVal iText As String, ByVal iKey As String) As String
        Select Case pDisplayMode
            Case BExTechTextDisplay.DisplayMode.Key
                Return iKey
            Case BExTechTextDisplay.DisplayMode.KeyText
                Return "[" + iKey + "] " + iText
            Case BExTechTextDisplay.DisplayMode.Text
                Return iText
            Case BExTechTextDisplay.DisplayMode.TextKey
                Return iText + " [" + iKey + "]"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts the values stored on a variable into selector-style selections so that personalized
    ''' rows carry the same Tag shape as available rows. Low and high int values, texts, operator
    ''' and sign are copied.
    ''' </summary>
    Private Function SetNewTag(ByVal iVariable As BExVariable) As VariableSelections
        Dim lSelections As ISelFullSelectedValues = New SelSelectedValues("dummy")
        Dim lSelection As ISelFullSelectedValue
        Dim lValue As BExValue
        For Each lValue In iVariable.VariableValues
            lSelection = New SelSelectedValue
            lSelection.ValueLowInt = lValue.GetValue.LowInt
            lSelection.ValueHighInt = lValue.GetValue.HighInt
            lSelection.ValueLowText = lValue.GetValue.VarLowText
            lSelection.ValueHighText = lValue.GetValue.VarHighText
            lSelection.ValueOperator = lValue.GetValue.Operator
            lSelection.ValueSign = lValue.GetValue.Sign
            lSelections.Add(lSelection)
        Next
        Dim lVariableSelections As New VariableSelections
        With lVariableSelections
            .Variable = iVariable
            .Selections = lSelections
        End With
        Return lVariableSelections
    End Function

    Private Sub SetToolTip()
        Me.ttpPersonalizeVariables.SetToolTip(Me.cmdMoveLeft, BExVariableTexts.MoveSelectedVariableToPersonalizedVariableCollection)
        Me.ttpPersonalizeVariables.SetToolTip(Me.cmdMoveRight, BExVariableTexts.MovePersonalizedVariableToAvailableVariableCollection)
        Me.ttpPersonalizeVariables.SetToolTip(Me, BExVariableTexts.DisplayTechnicalNamesAndDescriptions)
    End Sub

    Private Sub SetTechnicalNames()
        ' pTechnicalNames is flipped on each call, but the label text depends only on
        ' pDisplayMode.
        pTechnicalNames = Not pTechnicalNames
        Dim lItem As ListViewItem
        For Each lItem In Me.ltvAvailableVariables.Items
            Dim lVariableSelections As VariableSelections = CType(lItem.Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            lItem.SubItems(0).Text = SetDisplayStyles(lVariable.Text, lVariable.Name)
        Next

        For Each lItem In Me.ltvPersonalizedVariables.Items
            Dim lVariableSelections As VariableSelections = CType(lItem.Tag, VariableSelections)
            Dim lVariable As BExVariable = lVariableSelections.Variable
            ' Rows without a variable keep their current label.
            If Not lVariable Is Nothing Then
                lItem.SubItems(0).Text = SetDisplayStyles(lVariable.Text, lVariable.Name)
            End If
        Next

        'Set ToolTips with the correct text.
        Me.SetToolTip()
    End Sub

    ''' <summary>
    ''' Enter (13) writes the text and Esc (27) closes the editor. The row's display text and the
    ''' selections in its Tag are both updated. A row whose text is made blank is still skipped on Ok.
    ''' </summary>
    Private Sub txtValue_KeyPress(ByVal iSender As System.Object, ByVal iEventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        If iEventArgs.KeyChar = Chr(13) Then
            Me.pSelectedItem.SubItems(pSubItemSelected).Text = Me.txtValue.Text
            Me.StoreEditedValue(Me.txtValue.Text)
            Me.txtValue.Hide()

        End If
        If iEventArgs.KeyChar = Chr(27) Then
            Me.txtValue.Hide()

        End If
    End Sub

    Private Sub txtValue_LostFocus(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles txtValue.LostFocus
        Me.pSelectedItem.SubItems(pSubItemSelected).Text = Me.txtValue.Text
        Me.StoreEditedValue(Me.txtValue.Text)
        Me.txtValue.Hide()
    End Sub

    ''' <summary>
    ''' Replaces the row's selections with a single selection whose low int and low text are both
    ''' the typed text. The operator and sign are taken from the first earlier selection, if there
    ''' is one. Example: an earlier EQ/I selection and typed "5" give one EQ/I selection with the
    ''' value "5". The structure is written back to the Tag because CType returned a copy.
    ''' </summary>
    Private Sub StoreEditedValue(ByVal iText As String)
        Dim lVariableSelections As VariableSelections = CType(Me.pSelectedItem.Tag, VariableSelections)
        Dim lSelections As ISelFullSelectedValues = New SelSelectedValues("dummy")
        Dim lSelection As ISelFullSelectedValue = New SelSelectedValue
        If Not lVariableSelections.Selections Is Nothing Then
            For Each lOld As ISelFullSelectedValue In lVariableSelections.Selections
                lSelection.ValueOperator = lOld.ValueOperator
                lSelection.ValueSign = lOld.ValueSign
                Exit For
            Next
        End If
        lSelection.ValueLowInt = iText
        lSelection.ValueLowText = iText
        lSelections.Add(lSelection)
        lVariableSelections.Selections = lSelections
        Me.pSelectedItem.Tag = lVariableSelections
    End Sub

    ' <summary>
    '   Save last width of form
    ' </summary>
    Private pWidth As Integer
    ' <summary>
    '   Resizes the form and its controls
    ' </summary>
    Private Sub ResizeControls()
        ' lFactor stays 0 when pWidth is 0, which skips scaling entirely.
        Dim lFactor As Double

        ' Factor is the current width divided by the stored width. For example, 600 / 506 ≈ 1.19,
        ' so both panels are scaled by about 1.19.
        If pWidth <> 0 Then lFactor = Me.Width / pWidth
        If lFactor <> 0 Then
            pnlLeft.Width = CType(pnlLeft.Width * lFactor, Integer)
            pnlRight.Width = CType(pnlRight.Width * lFactor, Integer)
            ' Updating the baseline makes each later factor relative to the last resize, not to
            ' the first width.
            pWidth = Me.Width
        End If
    End Sub

    Private Sub HRealignFromNewLeftWidth(ByVal iNewLeftWidth As Integer, ByVal iNewLeftHeight As Integer)

    End Sub

    ' <summary>
    '   Handles events in form resizing
    ' </summary>
    Private Sub BExVarPersonalize_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Every resize of the form rescales both panels through ResizeControls.
        Me.ResizeControls()
    End Sub

    ' <summary>
    '   Handles events in available variable list view resizing
    ' </summary>
    Private Sub ltvAvailableVariables_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltvAvailableVariables.Resize

    End Sub

End Class
