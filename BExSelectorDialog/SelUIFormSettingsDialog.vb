' Provides a settings dialog for the selection object held by an ISelContext. It edits how values
' are shown (presentation and text type), how many values are read, the read mode, and which
' attributes are displayed and in what order. On Load, Init fills every control from the context's
' selection object in a fixed order, and the designer event handlers forward to the On* methods,
' which enable or disable controls and reorder the right-hand list. The left list holds every
' attribute and the right list the displayed ones; each ListViewItem carries its ISelAttribute in
' Tag. OK writes all choices back to the selection object, optionally saves them through the value
' source, and closes the dialog.
#Region "imports"


Imports dramevel.bi.et.selector.api
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports dramevel.bi.et.common


#End Region

Public Class SelUIFormSettingsDialog
    Inherits System.Windows.Forms.Form


#Region "private members"

    ''' <summary>
    ''' Context whose SelectionObject every Init step reads and OK writes; it is dereferenced
    ''' without a null check, so it must be assigned through SelectorContext before the form loads.
    ''' </summary>
    Private pContext As ISelContext

#End Region

#Region " Windows Form Designer Code "

    ''' <summary>
    ''' All controls are filled here, on Load, not when the context is assigned.
    ''' </summary>
    Private Sub SelUIFormSettingsDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Init()
    End Sub

    Private Sub rdbCustom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbCustom.CheckedChanged
        OnCustomAttributesSelected()
    End Sub

    Private Sub btnToRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToRight.Click
        OnMoveToRight()
    End Sub

    Private Sub picToLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picToLeft.Click
        OnMoveToLeft()
    End Sub

    Private Sub picToRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picToRight.Click
        OnMoveToRight()
    End Sub

    Private Sub btnToLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToLeft.Click
        OnMoveToLeft()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        OnCancelClick()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        OnOkClick()
    End Sub

    Private Sub rdbValCustom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbValCustom.CheckedChanged
        OnCustomDisplaySelected()
    End Sub

    Private Sub rdbMaxValues_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbMaxValues.CheckedChanged
        OnMaxValuesSelected()
    End Sub

    Private Sub rdbCustReadMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbCustReadMode.CheckedChanged
        OnCustomReadModeSelected()
    End Sub

    Private Sub lsvSelectedAttributes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lsvSelectedAttributes.SelectedIndexChanged
        OnSelectedAttrChanged()
    End Sub

    Private Sub lsvSelectedAttributes_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lsvSelectedAttributes.EnabledChanged
        OnSelectedAttributesEnabled()
    End Sub

    Private Sub tbMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbMoveUp.Click
        OnMoveOneUp()
    End Sub

    Private Sub tbMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbMoveDown.Click
        OnMoveOneDown()
    End Sub

    Private Sub tbiSelMoveBottom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbiSelMoveBottom.Click
        OnMoveToBottom()
    End Sub

    Private Sub tbiSelMoveTop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbiSelMoveTop.Click
        OnMoveToTop()
    End Sub

    Private Sub cmbDisplayType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDisplayType.SelectedIndexChanged
        OnDisplayTypeChanged()
    End Sub

    ''' <summary>
    ''' Both lists accept any drag as a Move without checking its data; the DragDrop handlers check
    ''' the format and decide what happens.
    ''' </summary>
    Private Sub lsvAllAttributes_DragEnter(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles lsvAllAttributes.DragEnter, lsvSelectedAttributes.DragEnter
        iEvents.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Dropping onto the left list acts only when the item came from the other list, and then
    ''' removes the right list's current selection, not necessarily only the dragged item; a drop
    ''' back onto its own list does nothing.
    ''' </summary>
    Private Sub lsvAllAttributes_DragDrop(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles lsvAllAttributes.DragDrop
        ' The format name is the ListViewItem type name, which matches what ItemDrag passes to
        ' DoDragDrop; False turns off conversion from other formats.
        If iEvents.Data.GetDataPresent(GetType(ListViewItem).ToString, False) Then

            Dim lSrcItem As ListViewItem = CType(iEvents.Data.GetData(GetType(ListViewItem).ToString), ListViewItem)

            If Not (lSrcItem Is Nothing) Then
                If lSrcItem.ListView IsNot lsvAllAttributes Then
                    OnMoveToLeft()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A drop on the right list either adds the left list's current selection, when the item came
    ''' from there, or reorders within the right list.
    ''' </summary>
    Private Sub lsvSelectedAttributes_DragDrop(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles lsvSelectedAttributes.DragDrop
        If iEvents.Data.GetDataPresent(GetType(ListViewItem).ToString, False) Then

            Dim lDragItemPos As Integer

            Dim lTargPos As Integer

            Dim lDestItem As ListViewItem
            Dim lSrcItem As ListViewItem

            Dim lMove As SelUIItemMove
            lMove = SelUIItemMove.Up

            Dim lMoveN As Integer = 0

            lSrcItem = CType(iEvents.Data.GetData(GetType(ListViewItem).ToString), ListViewItem)
       
            If Not (lSrcItem Is Nothing) Then

                If lSrcItem.ListView IsNot lsvSelectedAttributes Then
                    OnMoveToRight()
                    Return
                End If

                ' Drag coordinates are in screen space, so they are converted before GetItemAt; a
                ' drop on empty space below the last row finds no item and moves nothing.
                Dim lPoint As New Point(iEvents.X, iEvents.Y)

                lPoint = lsvSelectedAttributes.PointToClient(lPoint)

                lDestItem = lsvSelectedAttributes.GetItemAt(lPoint.X, lPoint.Y)

                If Not (lDestItem Is Nothing) AndAlso Not (lSrcItem Is Nothing) Then

                    lTargPos = lsvSelectedAttributes.Items.IndexOf(lDestItem)
                    lDragItemPos = lsvSelectedAttributes.Items.IndexOf(lSrcItem)

                    ' Example: dragged item at 1 and target at 3 gives Down by 2, so the item
                    ' takes index 3 and the target shifts up by one; equal positions leave the
                    ' count at 0 and skip the move.
                    If lTargPos > lDragItemPos Then
                        lMoveN = lTargPos - lDragItemPos
                        lMove = SelUIItemMove.Down
                    End If

                    If lDragItemPos > lTargPos Then
                        lMoveN = lDragItemPos - lTargPos
                        lMove = SelUIItemMove.Up
                    End If

                    ' MoveOnDrag also requires exactly one selected item, so a drag with several
                    ' selected rows is not reordered.
                    If lMoveN > 0 Then
                        MoveOnDrag(lSrcItem, lMove, lMoveN)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both lists start the drag with the item itself as data; the drag does not take the item out
    ''' of its list, and only the drop handlers change the lists.
    ''' </summary>
    Private Sub lsvAllAttributes_ItemDrag(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.ItemDragEventArgs) Handles lsvAllAttributes.ItemDrag, lsvSelectedAttributes.ItemDrag
        DoDragDrop(iEvents.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' A plain Right arrow only navigates; with Alt, Ctrl or Shift held it adds the current
    ''' selection to the displayed list.
    ''' </summary>
    Private Sub lsvAllAttributes_KeyDown(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.KeyEventArgs) Handles lsvAllAttributes.KeyDown
        If iEvents.KeyCode = Keys.Right Then
            If iEvents.Alt OrElse iEvents.Control OrElse iEvents.Shift Then
                OnMoveToRight()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the left list's key handling: a modified Left arrow removes the selected rows from
    ''' the displayed list.
    ''' </summary>
    Private Sub lsvSelectedAttributes_KeyDown(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.KeyEventArgs) Handles lsvSelectedAttributes.KeyDown
        If iEvents.KeyCode = Keys.Left Then
            If iEvents.Alt OrElse iEvents.Control OrElse iEvents.Shift Then
                OnMoveToLeft()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters: InitAllowedTexts must run before InitDisplayTypes, because selecting the
    ''' first display type raises SelectedIndexChanged and its handler sets
    ''' cmbTextType.SelectedIndex to 0. InitDialogView decides whether the attribute tab stays,
    ''' which InitDefaultSelections checks. All combos are filled before InitDefaultSelections looks
    ''' up saved values by key.
    ''' </summary>
    Private Sub Init()
        InitImages()
        InitTexts()
        InitDialogView()
        InitAllowedTexts()
        InitDisplayTypes()
        InitReadModes()
        InitAttributeList()
        InitDefaultSelections()
        InitHelp()
    End Sub

    ''' <summary>
    ''' F1 on the form opens the index of the help source returned by SELHelp.
    ''' </summary>
    Private Sub InitHelp()
        hlpSelSettingsForm.HelpNamespace = SELHelp.GetHelpForSettingsForm
        hlpSelSettingsForm.SetHelpNavigator(Me, HelpNavigator.Index)
    End Sub

    ''' <summary>
    ''' The two default radio captions append, in parentheses, what the default choice means.
    ''' </summary>
    Private Sub InitTexts()
        Text = SELTexts.SettingsWindowTitle
        tbpGeneral.Text = SELTexts.GeneralDisplaySettings
        tbpAttributes.Text = SELTexts.ValueHelpSettings
        grpValues.Text = SELTexts.DisplayValuesAs
        rdbValStandard.Text = SELTexts.Default + " ( " + SELTexts.Text + " )"
        rdbValCustom.Text = SELTexts.Custom
        lblDisplayType.Text = SELTexts.DisplayAs
        rdbAllValues.Text = SELTexts.All
        rdbMaxValues.Text = SELTexts.MaximumNumber
        chkSaveSettings.Text = SELTexts.UseSettings
        grpAttributes.Text = SELTexts.DisplayAttributes
        rdbStandard.Text = SELTexts.Default + " ( " + SELTexts.NoAttributes + " )"
        rdbCustom.Text = SELTexts.Custom
        lblChangeOrder.Text = SELTexts.ChangeOrder
        btnOK.Text = SELTexts.Ok
        btnCancel.Text = SELTexts.Cancel
        ttSettings.SetToolTip(btnToLeft, SELTexts.RemoveFromSelection)
        ttSettings.SetToolTip(picToLeft, SELTexts.RemoveFromSelection)
        ttSettings.SetToolTip(btnToRight, SELTexts.AddToSelection)
        ttSettings.SetToolTip(picToRight, SELTexts.AddToSelection)
        ttSettings.SetToolTip(btnOK, SELTexts.OkToolTip)
        ttSettings.SetToolTip(btnCancel, SELTexts.CancelToolTip)

        lvcSelectedAttributes.Text = SELTexts.DisplayedAttributes
        lvcAllAttribute.Text = SELTexts.AllAttributes
    End Sub

    ''' <summary>
    ''' The arrow buttons lose their text and rely on the pictures; all icons are taken by index
    ''' from the shared small image list, so those indices must exist there.
    ''' </summary>
    Private Sub InitImages()
        btnToRight.Text = String.Empty
        picToRight.Image = BExSharedImageList.SmallImageList.Images.Item(20)
        btnToLeft.Text = String.Empty
        picToLeft.Image = BExSharedImageList.SmallImageList.Images.Item(19)
        tbiSelMoveUp.Tooltip = SELTexts.UpToolTip
        tbiSelMoveUp.ImageList = BExSharedImageList.SmallImageList
        tbiSelMoveUp.ImageIndex = 22
        tbiSelMoveDown.Tooltip = SELTexts.DownToolTip
        tbiSelMoveDown.ImageList = BExSharedImageList.SmallImageList
        tbiSelMoveDown.ImageIndex = 18
        tbiSelMoveTop.Tooltip = SELTexts.TopToolTip
        tbiSelMoveTop.ImageList = BExSharedImageList.SmallImageList
        tbiSelMoveTop.ImageIndex = 21
        tbiSelMoveBottom.Tooltip = SELTexts.BottomToolTip
        tbiSelMoveBottom.ImageList = BExSharedImageList.SmallImageList
        tbiSelMoveBottom.ImageIndex = 17
        tbiDisplay.Tooltip = SELTexts.DisplayKeyText
        tbiDisplay.ImageList = BExSharedImageList.SmallImageList
        tbiDisplay.ImageIndex = 30
    End Sub

    ''' <summary>
    ''' The attribute tab is shown only when the selection object has at least one attribute; when
    ''' Attributes is Nothing or empty, the page is removed from the tab control, and
    ''' InitDefaultSelections later tests that to decide whether to fill the displayed list.
    ''' </summary>
    Private Sub InitDialogView()

        Dim lViewAttributeTab As Boolean = pContext.SelectionObject.Attributes IsNot Nothing _
          AndAlso pContext.SelectionObject.Attributes.Count > 0

        tbpAttributes.Visible = lViewAttributeTab

        ' The Contains guards keep the page from being added while it is present or removed while
        ' it is absent.
        If lViewAttributeTab Then
            If tbcSettings.Contains(tbpAttributes) = False Then
                tbcSettings.TabPages.Add(tbpAttributes)
            End If
        End If

        If lViewAttributeTab = False Then
            If tbcSettings.Contains(tbpAttributes) Then
                tbcSettings.TabPages.Remove(tbpAttributes)
            End If
        End If

    End Sub

    Private Sub InitDisplayTypes()
        cmbDisplayType.Items.Clear()

        ' The entry is filled without New, so SelComboBoxEntry is a value type and each Add stores
        ' its own copy, which lets this one variable be reused. Key is the integer presentation
        ' value that SelectItem matches against.
        Dim lDisplayType As SelComboBoxEntry
        With lDisplayType
            .Key = CInt(SELTPresentation.key)
            .Text = SELConvert.ToScreenPresentationText(SELTPresentation.key)
            .Value = SELTPresentation.key
        End With

        cmbDisplayType.Items.Add(lDisplayType)

        ' Key display is always offered, while the three text-based displays appear only when at
        ' least one of short, medium or long text is allowed; with none allowed, the combo holds
        ' the key entry alone.
        If pContext.SelectionObject.AllowedTextTypes.LongText OrElse pContext.SelectionObject.AllowedTextTypes.MediumText OrElse pContext.SelectionObject.AllowedTextTypes.ShortText Then

            With lDisplayType
                .Key = CInt(SELTPresentation.text)
                .Text = SELConvert.ToScreenPresentationText(SELTPresentation.text)
                .Value = SELTPresentation.text
            End With

            cmbDisplayType.Items.Add(lDisplayType)

            With lDisplayType
                .Key = CInt(SELTPresentation.keyText)
                .Text = SELConvert.ToScreenPresentationText(SELTPresentation.keyText)
                .Value = SELTPresentation.keyText
            End With

            cmbDisplayType.Items.Add(lDisplayType)

            With lDisplayType
                .Key = CInt(SELTPresentation.textKey)
                .Text = SELConvert.ToScreenPresentationText(SELTPresentation.textKey)
                .Value = SELTPresentation.textKey
            End With

            cmbDisplayType.Items.Add(lDisplayType)

        End If

        ' Setting the index raises SelectedIndexChanged and so runs OnDisplayTypeChanged, which
        ' needs cmbTextType to be filled already.
        If cmbDisplayType.Items.Count > 0 Then
            cmbDisplayType.SelectedIndex = 0
        End If

        ' At this point the radio state is still the designer's; InitDefaultSelections sets it
        ' again from the saved settings.
        cmbDisplayType.Enabled = rdbValCustom.Checked

    End Sub

    ''' <summary>
    ''' None is always the first entry, with key 0, so index 0 means no text; OnDisplayTypeChanged
    ''' relies on this when it forces key display. Short, Medium and Long follow in that order, each
    ''' only if allowed.
    ''' </summary>
    Private Sub InitAllowedTexts()
        cmbTextType.Items.Clear()

        Dim lTextType As SelComboBoxEntry

        With lTextType
            .Key = 0
            .Text = SELConvert.ToScreenTextTypeText(SELTTextType.None)
            .Value = SELTTextType.None
        End With
        cmbTextType.Items.Add(lTextType)

        If pContext.SelectionObject.AllowedTextTypes.ShortText Then
            With lTextType
                .Key = CInt(SELTTextType.Short)
                .Text = SELConvert.ToScreenTextTypeText(SELTTextType.Short)
                .Value = SELTTextType.Short
            End With
            cmbTextType.Items.Add(lTextType)
        End If

        If pContext.SelectionObject.AllowedTextTypes.MediumText Then
            With lTextType
                .Key = CInt(SELTTextType.Medium)
                .Text = SELConvert.ToScreenTextTypeText(SELTTextType.Medium)
                .Value = SELTTextType.Medium
            End With
            cmbTextType.Items.Add(lTextType)
        End If

        If pContext.SelectionObject.AllowedTextTypes.LongText Then

            With lTextType
                .Key = CInt(SELTTextType.Long)
                .Text = SELConvert.ToScreenTextTypeText(SELTTextType.Long)
                .Value = SELTTextType.Long
            End With
            cmbTextType.Items.Add(lTextType)
        End If

        If cmbTextType.Items.Count > 0 Then
            cmbTextType.SelectedIndex = 0
        End If
        cmbTextType.Enabled = rdbValCustom.Checked

    End Sub

    ''' <summary>
    ''' Every attribute is listed on the left regardless of its Visible flag; the Tag keeps the
    ''' ISelAttribute so clones can be matched later.
    ''' </summary>
    Private Sub InitAttributeList()
        lsvAllAttributes.Items.Clear()

        Dim lAllAttributeItem As ListViewItem
        For Each lAttribute As ISelAttribute In pContext.SelectionObject.Attributes
            lAllAttributeItem = New ListViewItem(lAttribute.DisplayText)
            lAllAttributeItem.Tag = lAttribute
            lsvAllAttributes.Items.Add(lAllAttributeItem)
        Next

    End Sub

    ''' <summary>
    ''' Restores the user's earlier choices. Each default branch calls its handler explicitly,
    ''' because setting a radio that is already in that state raises no CheckedChanged.
    ''' </summary>
    Private Sub InitDefaultSelections()

        Dim lUserSel As Boolean = False

        ' An undefined presentation means the default display; otherwise the saved display type
        ' and text type are preselected by their keys.
        If pContext.SelectionObject.UserSetPresentationType = SELTPresentation.undefined Then
            rdbValStandard.Checked = True
            OnCustomDisplaySelected()
        Else
            rdbValCustom.Checked = True
            SelectItem(cmbDisplayType, CInt(pContext.SelectionObject.UserSetPresentationType))
            SelectItem(cmbTextType, CInt(pContext.SelectionObject.TextType))
        End If

        ' A negative MaxRows means no limit, and OK writes -1 for All; for example, MaxRows 100
        ' checks the maximum radio and shows 100 in the numeric box.
        If pContext.SelectionObject.MaxRows < 0 Then
            rdbAllValues.Checked = True
            OnMaxValuesSelected()
        Else
            rdbMaxValues.Checked = True
            nudMaxValues.Value = pContext.SelectionObject.MaxRows
        End If

        If pContext.SelectionObject.UserSetReadMode = SELTReadMode.undefined Then
            rdbDefaultReadMode.Checked = True
            OnCustomReadModeSelected()
        Else
            rdbCustReadMode.Checked = True
            SelectItem(cmbReadMode, CInt(pContext.SelectionObject.UserSetReadMode))
        End If

        ' Only when the attribute tab was kept: visible attributes, in collection order, form the
        ' displayed list, and at least one visible attribute selects the custom radio.
        If tbcSettings.Contains(tbpAttributes) Then
            lsvSelectedAttributes.Items.Clear()

            For Each lAttribute As ISelAttribute In pContext.SelectionObject.Attributes
                If lAttribute.Visible Then
                    Dim lSelectedAttributeItem As ListViewItem
                    lSelectedAttributeItem = New ListViewItem(lAttribute.DisplayText)
                    lSelectedAttributeItem.Tag = lAttribute
                    lsvSelectedAttributes.Items.Add(lSelectedAttributeItem)
                    lUserSel = True
                End If
            Next

            If lUserSel Then
                rdbCustom.Checked = True
            Else
                rdbStandard.Checked = True
                rdbCustom.Checked = False
                OnCustomAttributesSelected()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Standard, with key 1, is always the first read mode; with no allowed-modes array, or an
    ''' empty one, it is the only entry.
    ''' </summary>
    Private Sub InitReadModes()
        cmbReadMode.Items.Clear()

        Dim lReadMode As SelComboBoxEntry

        With lReadMode
            .Key = 1
            .Text = SELConvert.ToScreenAllowedReadMode(SELTReadMode.Standard)
            .Value = SELTReadMode.Standard
        End With
        cmbReadMode.Items.Add(lReadMode)

        If pContext.SelectionObject.AllowedReadModes Is Nothing OrElse pContext.SelectionObject.AllowedReadModes.Length < 1 Then
            cmbReadMode.SelectedIndex = 0
            Return
        End If

        ' Only Master and Dynamic_Hierarchy are taken from the allowed array; any other value
        ' there, Standard included, adds no entry.
        For Each lMode As SELTReadMode In pContext.SelectionObject.AllowedReadModes
            If lMode = SELTReadMode.Master OrElse lMode = SELTReadMode.Dynamic_Hierarchy Then
                If lMode = SELTReadMode.Dynamic_Hierarchy AndAlso pContext.ExecutionMode = SELTExecutionMode.Browser Then
                    'Hiding dynamic hierarchy read mode in the browser mode until a solution found to enable for the browser mode
                Else
                    With lReadMode
                        .Key = lMode
                        .Text = SELConvert.ToScreenAllowedReadMode(lMode)
                        .Value = lMode
                    End With
                    cmbReadMode.Items.Add(lReadMode)
                End If
            End If
        Next

        If cmbReadMode.Items.Count > 0 Then
            cmbReadMode.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The integer Key is compared with a string argument through VB's implicit conversion, and
    ''' callers pass CInt of the enum; when nothing matches, the combo keeps the index the Init
    ''' methods set.
    ''' </summary>
    Private Sub SelectItem(ByVal iCombobox As ComboBox, ByVal iItem As String)

        For Each lEntry As SelComboBoxEntry In iCombobox.Items
            If lEntry.Key = iItem Then
                iCombobox.SelectedItem = lEntry
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Items are cloned because a ListViewItem can belong to only one ListView, so the left list
    ''' keeps its originals. The clone keeps the Tag reference, which lets IsAttributeSelected skip
    ''' an attribute that is already displayed.
    ''' </summary>
    Private Sub AddToSelectedAttributes(ByVal iItems As ListView.SelectedListViewItemCollection)
        If iItems Is Nothing Then
            Return
        End If

        If iItems.Count < 1 Then
            Return
        End If

        For Each lItem As ListViewItem In iItems
            If Not IsAttributeSelected(lItem) Then
                lsvSelectedAttributes.Items.Add(CType(lItem.Clone, ListViewItem))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches by reference on Tag, so the same ISelAttribute object counts as selected even when
    ''' the row text differs.
    ''' </summary>
    Private Function IsAttributeSelected(ByVal iItem As ListViewItem) As Boolean
        For Each lSelectedAttributeItem As ListViewItem In lsvSelectedAttributes.Items
            If lSelectedAttributeItem.Tag Is iItem.Tag Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only rows of the displayed list are removed; the left list is unaffected because the right
    ''' list holds clones.
    ''' </summary>
    Private Sub RemoveFromSelectedAttributes(ByVal iItems As ListView.SelectedListViewItemCollection)
        If iItems Is Nothing Then
            Return
        End If

        If iItems.Count < 1 Then
            Return
        End If

        For Each lItem As ListViewItem In iItems
            If lsvSelectedAttributes.Items.Contains(lItem) Then
                lsvSelectedAttributes.Items.Remove(lItem)
            End If
        Next
    End Sub

    Private Sub ChangeContext(ByVal iContext As ISelContext)
        pContext = iContext
    End Sub

    ''' <summary>
    ''' The footer with the ordering tools is enabled only when the list is enabled and exactly one
    ''' row is selected, the same condition that the move handlers check.
    ''' </summary>
    Private Sub ChangeBottomPanelStatus()
        If lsvSelectedAttributes.Enabled AndAlso (lsvSelectedAttributes.SelectedItems.Count = 1) Then
            pnlAreaSelFooter.Enabled = True
        Else
            pnlAreaSelFooter.Enabled = False
        End If
    End Sub

#End Region

#Region "Context"

    ''' <summary>
    ''' Setting the same reference does nothing; a new context is only stored and reaches the
    ''' controls when the form loads.
    ''' </summary>
    Public Property SelectorContext() As ISelContext
        Get
            Return pContext
        End Get
        Set(ByVal Value As ISelContext)
            If Value Is pContext Then
                Return
            End If

            ChangeContext(Value)
        End Set
    End Property

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Called only from OK when the save box is checked, after the selection object has been
    ''' updated, so the saved state is what the dialog just wrote.
    ''' </summary>
    Private Sub SaveSettings()
        pContext.ValueSource.SaveSettings(pContext.SelectionObject)
    End Sub

#End Region

#Region "Ui Handlers"

    ''' <summary>
    ''' Choosing the default attribute display disables and greys both lists and arrows; the footer
    ''' is re-evaluated because it depends on the list's Enabled state.
    ''' </summary>
    Private Sub OnCustomAttributesSelected()
        Dim lEnabled As Boolean = rdbCustom.Checked

        lsvAllAttributes.Enabled = lEnabled
        lsvSelectedAttributes.Enabled = lEnabled
        btnToLeft.Enabled = lEnabled
        btnToRight.Enabled = lEnabled
        picToRight.Enabled = lEnabled
        picToLeft.Enabled = lEnabled
        ChangeBottomPanelStatus()

        If lEnabled Then
            lsvAllAttributes.BackColor = SystemColors.Window
            lsvSelectedAttributes.BackColor = SystemColors.Window
        Else
            lsvAllAttributes.BackColor = SystemColors.InactiveBorder
            lsvSelectedAttributes.BackColor = SystemColors.InactiveBorder
        End If
    End Sub

    ''' <summary>
    ''' After toggling the display combo, the text combo is re-evaluated, since OnDisplayTypeChanged
    ''' disables the text type whenever the display combo is disabled.
    ''' </summary>
    Private Sub OnCustomDisplaySelected()
        cmbDisplayType.Enabled = rdbValCustom.Checked
        OnDisplayTypeChanged()
    End Sub

    Private Sub OnMoveToRight()
        AddToSelectedAttributes(lsvAllAttributes.SelectedItems)
    End Sub

    Private Sub OnMoveToLeft()
        RemoveFromSelectedAttributes(lsvSelectedAttributes.SelectedItems)
    End Sub

    ''' <summary>
    ''' Each ordering handler acts only when exactly one row is selected.
    ''' </summary>
    Private Sub OnMoveOneUp()
        If lsvSelectedAttributes.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim lItem As ListViewItem = lsvSelectedAttributes.SelectedItems(0)
        MoveSelectionItem(lItem, SelUIItemMove.Up)
    End Sub

    Private Sub MoveOnDrag(ByVal iItem As ListViewItem, ByVal iMove As SelUIItemMove, ByVal iNoOfPositions As Integer)
        If lsvSelectedAttributes.SelectedItems.Count <> 1 Then
            Return
        End If

        MoveSelectionItem(iItem, iMove, iNoOfPositions)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list: it finds the item's index, computes a clamped destination, then
    ''' copies the other rows and inserts a clone of the moved item where the copy reaches the
    ''' destination index.
    ''' </summary>
    Private Sub MoveSelectionItem(ByVal pSelItem As ListViewItem, ByVal pMove As SelUIItemMove, _
                                Optional ByVal iNoOfPositions As Integer = 1)

        Dim lItemIdx As Integer
        Dim lLowerBound As Integer
        Dim lHigherBound As Integer
        Dim lSelItemIdx As Integer
        Dim lDestItemIdx As Integer
        Dim lListCopy As ArrayList = New ArrayList
        Dim lItem As ListViewItem
        Dim lMovedItem As ListViewItem
        Dim lItemSel As ListViewItem

        lLowerBound = 0
        lHigherBound = lsvSelectedAttributes.Items.Count - 1
        lDestItemIdx = 0

        ' When the item is not found, the loop leaves the index at Count, which is above the upper
        ' bound, so the method returns; for example, with 4 rows the index ends at 4.
        For lItemIdx = lLowerBound To lHigherBound
            lItem = lsvSelectedAttributes.Items(lItemIdx)
            If lItem Is pSelItem Then
                Exit For
            End If
        Next
        lSelItemIdx = lItemIdx
        If lSelItemIdx > lHigherBound Then
            Return
        End If

        ' Up and Down shift by iNoOfPositions, while Top and Bottom go to the ends; the result is
        ' then clamped, so moving up 3 from index 1 gives -2, which becomes 0.
        Select Case pMove
            Case SelUIItemMove.Up
                lDestItemIdx = lSelItemIdx - iNoOfPositions
            Case SelUIItemMove.Down
                lDestItemIdx = lSelItemIdx + iNoOfPositions
            Case SelUIItemMove.Top
                lDestItemIdx = lLowerBound
            Case SelUIItemMove.Bottom
                lDestItemIdx = lHigherBound
        End Select

        If lDestItemIdx < lLowerBound Then
            lDestItemIdx = lLowerBound
        End If

        If lDestItemIdx > lHigherBound Then
            lDestItemIdx = lHigherBound
        End If

        For lItemIdx = lLowerBound To lHigherBound
            lItem = lsvSelectedAttributes.Items(lItemIdx)

            If lItem Is pSelItem Then
                Continue For
            End If

            lMovedItem = CType(pSelItem.Clone, ListViewItem)

            ' The count is checked before and after each copied row so the moved clone lands
            ' exactly at the destination. Example: moving B in [A,B,C,D] down by 1 gives
            ' destination 2; after A and C are copied the count is 2, so B follows, giving
            ' [A,C,B,D]. Moving to the bottom (destination 3) is reached only after D is copied,
            ' which is why the check after the add is needed.
            If lListCopy.Count = lDestItemIdx Then
                lListCopy.Add(lMovedItem)
            End If

            lListCopy.Add(CType(lItem.Clone, ListViewItem))

            If lListCopy.Count = lDestItemIdx Then
                lListCopy.Add(lMovedItem)
            End If
        Next

        ' With a single row the copy stays empty and the list is left as it was; index 0 is still
        ' valid for the selection below.
        If lListCopy.Count > 0 Then
            lsvSelectedAttributes.Items.Clear()
        End If

        ' The rows are cloned again, and the moved row is then selected at its new index, so the
        ' footer stays enabled and repeated moves keep acting on the same attribute.
        For Each lItem In lListCopy
            lItemSel = CType(lItem.Clone, ListViewItem)
            lsvSelectedAttributes.Items.Add(lItemSel)
        Next

        lsvSelectedAttributes.Items(lDestItemIdx).Selected = True

    End Sub

    Private Sub OnMoveOneDown()
        If lsvSelectedAttributes.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim lItem As ListViewItem = lsvSelectedAttributes.SelectedItems(0)
        MoveSelectionItem(lItem, SelUIItemMove.Down)
    End Sub

    Private Sub OnMoveToTop()
        If lsvSelectedAttributes.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim lItem As ListViewItem = lsvSelectedAttributes.SelectedItems(0)
        MoveSelectionItem(lItem, SelUIItemMove.Top)
    End Sub

    Private Sub OnMoveToBottom()
        If lsvSelectedAttributes.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim lItem As ListViewItem = lsvSelectedAttributes.SelectedItems(0)
        MoveSelectionItem(lItem, SelUIItemMove.Bottom)
    End Sub

    ''' <summary>
    ''' Cancel only closes; nothing is written back to the selection object.
    ''' </summary>
    Private Sub OnCancelClick()
        Close()
    End Sub

    Private Sub OnOkClick()
        Dim lAttr As ISelAttribute
        Dim lListVPos As Integer


        If rdbValCustom.Checked Then
            ' The entries store enum values in Value, which are converted to integers before
            ' assignment.
            pContext.SelectionObject.UserSetPresentationType = CInt(CType(cmbDisplayType.SelectedItem, SelComboBoxEntry).Value)

            pContext.SelectionObject.TextType = CInt(CType(cmbTextType.SelectedItem, SelComboBoxEntry).Value)
        Else
            pContext.SelectionObject.UserSetPresentationType = SELTPresentation.undefined
        End If

        If rdbMaxValues.Checked Then
            ' The numeric box holds a Decimal, so it is converted to an integer row limit; for
            ' example, 250 gives MaxRows 250.
            pContext.SelectionObject.MaxRows = Convert.ToInt32(nudMaxValues.Value)
        Else
            pContext.SelectionObject.MaxRows = -1
        End If

        If rdbCustReadMode.Checked Then
            pContext.SelectionObject.UserSetReadMode = CType(CType(cmbReadMode.SelectedItem, SelComboBoxEntry).Value, SELTReadMode)
        Else
            pContext.SelectionObject.UserSetReadMode = SELTReadMode.undefined
        End If

        ' Every attribute is hidden first, so only those still in the displayed list become
        ' visible.
        For Each lAttribute As ISelAttribute In pContext.SelectionObject.Attributes
            lAttribute.Visible = False
        Next

        For lListVPos = 0 To lsvSelectedAttributes.Items.Count - 1
            Dim lItem As ListViewItem
            lItem = lsvSelectedAttributes.Items(lListVPos)

            Dim lNewAttr As ISelAttribute
            lNewAttr = CType(lItem.Tag, ISelAttribute)

            ' Attributes are matched by TechName. Removing and reinserting each one at its row
            ' index makes the collection order follow the displayed list, with hidden ones after
            ' it. Example: for collection [A,B,C] and displayed [C,A], C is moved to index 0,
            ' giving [C,A,B]; A is then removed and reinserted at 1, so C has Position 0, A has
            ' Position 1, and B is hidden.
            If pContext.SelectionObject.Attributes.Contains(lNewAttr.TechName) Then
                lAttr = pContext.SelectionObject.Attributes.Item(lNewAttr.TechName)

                pContext.SelectionObject.Attributes.Remove(lAttr)
                lAttr.Visible = True
                lAttr.Position = lListVPos

                pContext.SelectionObject.Attributes.Insert(lListVPos, lAttr)

            End If
        Next

        ' StartMode is set to Changed on every OK, whether or not any value differs.
        pContext.SelectionObject.StartMode = SELTStartMode.Changed

        If chkSaveSettings.Checked Then
            SaveSettings()
        End If

        Close()
    End Sub

    Private Sub OnSelectedAttrChanged()
        ChangeBottomPanelStatus()
    End Sub

    Private Sub OnMaxValuesSelected()
        nudMaxValues.Enabled = rdbMaxValues.Checked
    End Sub

    Private Sub OnCustomReadModeSelected()
        cmbReadMode.Enabled = rdbCustReadMode.Checked
    End Sub

    Private Sub OnSelectedAttributesEnabled()
        ChangeBottomPanelStatus()
    End Sub

    ''' <summary>
    ''' Key display needs no text, so the text type is reset to its first entry (None) and locked;
    ''' for any other display type it is re-enabled, and the first entry is picked if nothing is
    ''' selected.
    ''' </summary>
    Private Sub OnDisplayTypeChanged()
        Dim lPresentationType As Integer
        lPresentationType = CType(CType(cmbDisplayType.SelectedItem, SelComboBoxEntry).Value, Integer)

        If lPresentationType = SELTPresentation.key Then
            cmbTextType.SelectedIndex = 0
            cmbTextType.Enabled = False
        Else
            If cmbTextType.Enabled = False Then
                cmbTextType.Enabled = True
                If cmbTextType.Items.Count > 1 AndAlso cmbTextType.SelectedIndex < 0 Then
                    cmbTextType.SelectedIndex = 0
                End If
            End If
        End If

        ' While the default display radio is chosen, the text combo stays disabled whatever
        ' display type is selected.
        If cmbDisplayType.Enabled = False Then
            cmbTextType.Enabled = False
        End If

    End Sub


#End Region


End Class
