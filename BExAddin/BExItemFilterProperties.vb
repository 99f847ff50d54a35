' Dialog for editing a filter list item's properties: its name, presentation style, whether
' characteristic texts are shown, its data provider and range, and the ordered list of filter
' dimensions. On load, InitializeSettings copies the item's serialized settings into the controls;
' choosing a data provider fetches that provider's request and refills the two dimension lists
' from it. The user moves dimensions between the available and selected lists with buttons,
' double-clicks or drag and drop, and reorders the selected list. On OK the controls are written
' back into one parameter set that ends with the SET_PROPERTIES command and goes to the item's
' application.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

<CLSCompliant(False)> _
Partial Public Class BExItemFilterProperties

    ''' <summary>
    ''' Presentation choices known to the Presentation function. The combo box is filled in a
    ''' different order (Key, KeyAndText, Text, TextAndKey), so its SelectedIndex is not the enum
    ''' value; the selection is stored and restored by its text.
    ''' </summary>
    Friend Enum PresentationStyle
        Key
        Text
        KeyText
        TextKey
    End Enum

#Region "MemberVariables"
    Private pItem As BExExcelItem
    Private pDimensionPool As DataTable
    Private pFilteredDimensions As DataTable
    ''' <summary>
    ''' Dimensions named in the item's saved FILTER_DIMENSIONS setting. Moving items between the
    ''' lists does not change this list; it only decides the starting contents of both lists.
    ''' </summary>
    Private pFilterDimensionPool As New ArrayList

    Private pRequest As BExRequest

    ''' <summary>
    ''' Whether list captions currently carry the technical name in brackets; flipped by
    ''' SetTechnicalNames.
    ''' </summary>
    Private pTechnicalNames As Boolean
    Private Const cTextWidth As Integer = 150

    ''' <summary>
    ''' Shared by every instance, so the tab that was active when OK was last pressed is reselected
    ''' by Init in the next dialog.
    ''' </summary>
    Private Shared psDefaultTabName As String

    ''' <summary>
    ''' Name of the ListView a drag began in, set in ListView_ItemDrag and compared in
    ''' ListView_DragDrop so that dropping onto the source list does nothing.
    ''' </summary>
    Private pSender As String 'for drag

#End Region

#Region "public"
    ''' <summary>
    ''' Sets pItem before Init, which reads the item's name, worksheet and workbook.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()

        'Aufruf für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie die Initialisierung nach dem Aufruf von InitializeComponent() hinzu
        pItem = iItem

        Init()
    End Sub

    ''' <summary>
    ''' Runs only the designer setup; Init is not called and pItem stays unset.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'Aufruf für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie die Initialisierung nach dem Aufruf von InitializeComponent() hinzu

    End Sub


#End Region

#Region "private"
#Region "eventbased"

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim wBProperties As New BExWBProperties(pItem.Application)
            wBProperties.Show()

        Catch ex As Exception
            Call BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Converts an enum value to the localized text used in the combo box; any value outside the
    ''' four cases falls back to the Key text.
    ''' </summary>
    Private Function Presentation(ByVal iStyle As PresentationStyle) As String

        Select Case iStyle
            Case Is = PresentationStyle.Key
                Presentation = BExAddInTexts.Key

            Case Is = PresentationStyle.KeyText
                Presentation = BExAddInTexts.KeyAndText

            Case Is = PresentationStyle.Text
                Presentation = BExAddInTexts.Text

            Case Is = PresentationStyle.TextKey
                Presentation = BExAddInTexts.TextAndKey

            Case Else
                Presentation = BExAddInTexts.Key
        End Select
    End Function

    ''' <summary>
    ''' The combo items must exist before InitializeSettings runs, because it selects the saved
    ''' presentation by matching its text against these items.
    ''' </summary>
    Private Sub BExItemFilterProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cbxPresentationStyle.Items.Add(BExAddInTexts.Key)
        cbxPresentationStyle.Items.Add(BExAddInTexts.KeyAndText)
        cbxPresentationStyle.Items.Add(BExAddInTexts.Text)
        cbxPresentationStyle.Items.Add(BExAddInTexts.TextAndKey)
        cbxPresentationStyle.SelectedIndex = 0

        InitializeSettings(pItem)
    End Sub

    Private Sub btnMoveDown_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles btnMoveDown.Click
        Call MoveDown()
    End Sub

    Private Sub btnMoveLeft_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles btnMoveLeft.Click
        Call MoveLeft()
    End Sub

    Private Sub btnMoveRight_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles btnMoveRight.Click
        Call MoveRight()
    End Sub

    Private Sub btnMoveUp_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles btnMoveUp.Click
        Call MoveUp()
    End Sub

    Private Sub cbxPresentationStyle_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPresentationStyle.MouseHover
        ' Skips the tooltip when nothing is selected, so no empty tooltip is shown.
        If Not cbxPresentationStyle.Text = "" Then
            ttpFilterProperty.SetToolTip(cbxPresentationStyle, cbxPresentationStyle.Text)
        End If
    End Sub

    Private Sub ClickOkay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOkay.Click

        Dim counter As Integer

        Dim lParam As New api.BExParameter

        ' Each setting is added at index 0; only FILTER_DIMENSIONS uses further indexes, one per
        ' selected dimension.
        lParam.Add("ITEM_NAME", 0, txbItemName.Text)
        lParam.Add("EXCEL_NAME", 0, pItem.ExcelName)

        Dim strDoDisplayCharText As String
        ' The flag is stored as "X" or an empty string; InitializeSettings treats any non-empty
        ' value as checked.
        If cbxDisplayCharText.Checked Then
            strDoDisplayCharText = "X"
        Else
            strDoDisplayCharText = ""
        End If
        lParam.Add("DISPLAY_CHAR_TEXT", 0, strDoDisplayCharText)

        ' The localized text of the chosen style is stored, not the enum value, and is matched
        ' back by text when the dialog reopens.
        lParam.Add("PRESENTATION", 0, CStr(cbxPresentationStyle.SelectedItem))


        ' Both sub-controls get the same parameter set before the filter dimensions and command
        ' are added.
        pDataProviderDisplay.ApplySettings(lParam)

        pRangeDisplay.ApplySettings(lParam)

        If Not ltvSelectedDimensions.Items.Count = 0 Then
            Dim lStartCount As Integer
            lStartCount = 0

            ' The order of the selected list becomes the index order of FILTER_DIMENSIONS. The
            ' second column holds the InfoObject regardless of the technical-name display, so it
            ' serves as the lookup key into the request's dimensions.
            For counter = lStartCount To ltvSelectedDimensions.Items.Count - 1
                lParam.Add("FILTER_DIMENSIONS", counter, pRequest.Dimensions.Item(ltvSelectedDimensions.Items(counter).SubItems(1).Text).InfoObject)
            Next
        End If

        lParam.Add("CMD", 0, "SET_PROPERTIES")

        ' Remembered before processing so the next dialog opens on the same tab.
        psDefaultTabName = TabControl1.SelectedTab.Name

        pItem.Application.Process(lParam)
        ' The dialog result ends ShowDialog; the form is not disposed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTechnicalNames.Click
        SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Runs when the data provider changes. GetRequest must come first so pRequest belongs to the
    ''' new provider. Clearing pFilterDimensionPool makes SetFilteredDimensions exit at once, so the
    ''' selected list stays empty and every dimension of the new request lands in the available
    ''' list.
    ''' </summary>
    Private Sub DataProviderSet() Handles pDataProviderDisplay.DataProviderChanged
        Try
            If Not pDataProviderDisplay.DataProviderName Is Nothing And pDataProviderDisplay.DataProviderName <> "" Then
                Call GetRequest()
                pFilterDimensionPool.Clear()
                ltvSelectedDimensions.Items.Clear()
                Call SetDimensionPool()
                Call SetFilteredDimensions()
            End If
        Catch ex As Exception
            Call BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-column copy of each selected item, keeping its Tag, and starts a Move drag with
    ''' the array under a custom format name. Sender is late bound (Option Strict Off), so its
    ''' members are resolved at run time.
    ''' </summary>
    Private Sub ListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ltvSelectedDimensions.ItemDrag, ltvDimensionPool.ItemDrag
        Dim lCounter As Integer

        ' Show the user that a drag operation is happening.
        Dim itm(sender.SelectedItems.Count - 1) As ListViewItem
        Dim sitm As ListViewItem
        Dim subItem1 As ListViewItem.ListViewSubItem
        Dim lStartCount As Integer

        lStartCount = 0
        For lCounter = lStartCount To sender.SelectedItems.Count - 1
            pSender = sender.SelectedItems(lCounter).listview.name
            sitm = New ListViewItem(New String() {sender.SelectedItems(lCounter).SubItems(0).Text})
            subItem1 = New ListViewItem.ListViewSubItem
            subItem1.Text = sender.SelectedItems(lCounter).SubItems(1).Text
            sitm.SubItems.Add(subItem1)
            sitm.Tag = sender.SelectedItems(lCounter).Tag
            itm(lCounter) = sitm
        Next lCounter
        sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem()", itm), DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Only data under the same format name that ListView_ItemDrag uses is accepted; anything else
    ''' shows the no-drop cursor.
    ''' </summary>
    Private Sub ListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ltvDimensionPool.DragEnter, ltvSelectedDimensions.DragEnter
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem()") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' A drop onto the list the drag began in is ignored. Otherwise each dragged copy is appended
    ''' to the target, and for each one the first still-selected item of the other list is removed.
    ''' Since the copies were made from the selection in order, the removals follow that same order.
    ''' </summary>
    Private Sub ListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ltvDimensionPool.DragDrop, ltvSelectedDimensions.DragDrop

        Dim listViewItems As ListViewItem() = CType(e.Data.GetData("System.Windows.Forms.ListViewItem()"), ListViewItem())
        Dim counter As Integer = 0

        For Each lItem As ListViewItem In listViewItems
            If pSender <> sender.name Then
                sender.Items.Add(listViewItems(counter))
                If sender Is ltvDimensionPool Then
                    ltvSelectedDimensions.Items.Remove(ltvSelectedDimensions.SelectedItems.Item(0))
                Else
                    ltvDimensionPool.Items.Remove(ltvDimensionPool.SelectedItems.Item(0))
                End If
            End If
            counter += 1
        Next
    End Sub

    ''' <summary>
    ''' The range control reports whether its entry is valid; OK stays disabled while it is not.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        Me.cmdOkay.Enabled = iCorrect
    End Sub

    ''' <summary>
    ''' Looks up the provider named in the provider control. When no provider of that name is found,
    ''' pRequest keeps its previous value.
    ''' </summary>
    Private Sub GetRequest()
        pItem.Application.FrontendUpdate(False, False)

        Dim lProviderName As String
        lProviderName = pDataProviderDisplay.DataProviderName
        Dim dataProvider As BExDataProvider
        dataProvider = pItem.Application.DataProviders(lProviderName)

        If Not dataProvider Is Nothing Then
            pRequest = dataProvider.Request()
        End If
    End Sub

    ''' <summary>
    ''' Localizes captions, restores the remembered tab and sets up context help. Needs pItem,
    ''' because the item name and worksheet and workbook names come from it.
    ''' </summary>
    Private Sub Init()
        ' setze resources (icon und text)
        Dim resources As New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

        lblItemName.Text = BExAddInTexts.FilterListName
        cmdCancel.Text = BExAddInTexts.Cancel
        cmdOkay.Text = BExAddInTexts.Ok
        tabSpecific.Text = BExAddInTexts.Dimensions
        tabGeneral.Text = BExAddInTexts.General

        Me.Text = BExAddInTexts.FilterListProperties
        txbItemName.Text = pItem.Name
        cbxDisplayCharText.Text = BExAddInTexts.DisplayCharacteristicText

        cmdTechnicalNames.ImageList = BExSharedImageList.SmallImageList
        cmdTechnicalNames.ImageIndex = 419
        ltvSelectedDimensions.Columns(0).Text = BExAddInTexts.SelectedDimensions
        ltvDimensionPool.Columns(0).Text = BExAddInTexts.AvailableDimensions
        ltvDimensionPool.AccessibleName = BExAddInTexts.AvailableDimensions

        lblPresentationStyle.Text = BExAddInTexts.PresentationStyle
        pRangeDisplay.WorksheetName = pItem.Worksheet.Name
        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        Call SetTooltips()
        Call SetAccessibilityNames()

        ' Tabs are matched by Name, not by caption, so a remembered tab that no longer exists (the
        ' dimensions tab can be removed by SetDimensionPool) leaves the selection unchanged.
        If psDefaultTabName <> "" Then
            Dim tb As TabPage
            For Each tb In TabControl1.TabPages
                If psDefaultTabName = tb.Name Then
                    TabControl1.SelectedTab = tb
                End If
            Next
        End If

        ' Kontextsensitive Hilfe zuordnen
        If CommunicationFactory.Connected Then
            hlpFilter.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.EditFilterProperties, "", Nothing)
            hlpFilter.SetHelpNavigator(Me, HelpNavigator.Topic)
        End If


    End Sub


    ''' <summary>
    ''' Fills the controls from the item's serialized settings. The filter dimension lookup reads
    ''' pRequest.Dimensions, so pRequest must already be set, which GetRequest does when the
    ''' provider control raises DataProviderChanged.
    ''' </summary>
    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        Dim counter As Integer
        Dim lServerOList As IDictionary = New Hashtable

        Dim lParam As api.BExParameter

        lParam = BExExcelItem.CopyTo(iItem.Serialize)

        pItem = iItem
        pDataProviderDisplay.SetSettings(iItem, lParam)
        pRangeDisplay.SetSettings(iItem, lParam)

        txbItemName.Text = lParam.Item("ITEM_NAME", 0)
        ' An empty saved style selects the first entry (Key). A saved text that is not among the
        ' combo items leaves the selection as set during Load.
        If Not lParam.Item("PRESENTATION", 0) = "" Then
            cbxPresentationStyle.SelectedItem = lParam.Item("PRESENTATION", 0)
        Else
            cbxPresentationStyle.SelectedIndex = 0
        End If
        If lParam.Item("DISPLAY_CHAR_TEXT", 0) = "" Then
            cbxDisplayCharText.Checked = False
        Else
            cbxDisplayCharText.Checked = True
        End If


        ' The list is read by position 0 to Count-1, and each value is an InfoObject used as the
        ' key into the request's dimensions.
        lServerOList = lParam.ItemList("FILTER_DIMENSIONS")
        For counter = 0 To lServerOList.Count - 1
            Dim lDimension As BExDimension

            lDimension = pRequest.Dimensions.Item(CStr(lServerOList(counter)))
            pFilterDimensionPool.Add(lDimension)

        Next counter


        ' When nothing was saved, both lists keep what DataProviderSet put there. Otherwise the
        ' selected list is filled first, and the pool is then built from the request minus these
        ' dimensions.
        If pFilterDimensionPool.Count > 0 Then
            Call SetFilteredDimensions()
            Call SetDimensionPool()
        End If

    End Sub

    Private Sub ltvDimensionPool_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltvDimensionPool.DoubleClick
        Call MoveRight()
    End Sub

    Private Sub ltvSelectedDimensions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltvSelectedDimensions.DoubleClick
        Call MoveLeft()
    End Sub

    Private Sub MoveDown()
        Dim lIndex As Integer
        Dim lAddItem1 As ListViewItem

        ' From the bottom up, each selected item changes place with the unselected item below
        ' it. An item at the bottom, or directly above selected items that stay, is left where
        ' it is. With A, B, C, D, E and B, C, E selected this gives A, D, B, C, E.
        For lIndex = ltvSelectedDimensions.Items.Count - 2 To 0 Step -1
            If ltvSelectedDimensions.Items(lIndex).Selected AndAlso Not ltvSelectedDimensions.Items(lIndex + 1).Selected Then
                lAddItem1 = ltvSelectedDimensions.Items(lIndex + 1)
                lAddItem1.Remove()
                ltvSelectedDimensions.Items.Insert(lIndex, lAddItem1)
            End If
        Next lIndex
    End Sub


    ''' <summary>
    ''' Moves the selected dimensions from the selected list to the end of the available list.
    ''' Copies are added because a ListViewItem can belong to only one ListView at a time. The
    ''' originals are collected and removed after the loop, since removing them inside it would
    ''' shift SelectedItems and skip entries.
    ''' </summary>
    Private Sub MoveLeft()
        Dim counter As Integer
        Dim lAddItem As ListViewItem
        Dim lRemoveItems As New ArrayList

        If ltvSelectedDimensions.SelectedItems.Count = 0 Then Exit Sub
        For counter = 0 To ltvSelectedDimensions.SelectedItems.Count - 1
            Dim lArray(1) As String
            lArray(0) = ltvSelectedDimensions.SelectedItems(counter).SubItems(0).Text
            lArray(1) = ltvSelectedDimensions.SelectedItems(counter).SubItems(1).Text
            lAddItem = New ListViewItem(lArray)
            lAddItem.Tag = ltvSelectedDimensions.SelectedItems(counter).Tag
            ltvDimensionPool.Items.AddRange(New ListViewItem() {lAddItem})
            lRemoveItems.Add(ltvSelectedDimensions.SelectedItems(counter))
        Next counter
        For Each lAddItem In lRemoveItems
            lAddItem.Remove()
        Next lAddItem
    End Sub

    ''' <summary>
    ''' The mirror of MoveLeft: copies the selected available dimensions to the end of the selected
    ''' list, then removes the originals after the loop for the same reasons.
    ''' </summary>
    Private Sub MoveRight()
        Dim counter As Integer
        Dim lAddItem As ListViewItem
        Dim lRemoveItems As New ArrayList

        If ltvDimensionPool.SelectedItems.Count = 0 Then Exit Sub
        For counter = 0 To ltvDimensionPool.SelectedItems.Count - 1
            Dim lArray(1) As String
            lArray(0) = ltvDimensionPool.SelectedItems(counter).SubItems(0).Text
            lArray(1) = ltvDimensionPool.SelectedItems(counter).SubItems(1).Text
            lAddItem = New ListViewItem(lArray)
            lAddItem.Tag = ltvDimensionPool.SelectedItems(counter).Tag

            ltvSelectedDimensions.Items.AddRange(New ListViewItem() {lAddItem})
            lRemoveItems.Add(ltvDimensionPool.SelectedItems(counter))
        Next counter
        For Each lAddItem In lRemoveItems
            lAddItem.Remove()
        Next lAddItem

    End Sub


    Private Sub MoveUp()
        Dim lIndex As Integer
        Dim lAddItem1 As ListViewItem

        ' From the top down, each selected item changes place with the unselected item above
        ' it. An item at the top, or directly below selected items that stay, is left where it
        ' is. With A, B, C, D and B, D selected this gives B, A, D, C.
        For lIndex = 1 To ltvSelectedDimensions.Items.Count - 1
            If ltvSelectedDimensions.Items(lIndex).Selected AndAlso Not ltvSelectedDimensions.Items(lIndex - 1).Selected Then
                lAddItem1 = ltvSelectedDimensions.Items(lIndex - 1)
                lAddItem1.Remove()
                ltvSelectedDimensions.Items.Insert(lIndex, lAddItem1)
            End If
        Next lIndex
    End Sub


    ''' <summary>
    ''' These mouse-up handlers react only to the left button and are not wired by a Handles clause
    ''' here.
    ''' </summary>
    Private Sub pcbMoveDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call MoveDown()
        End If
    End Sub

    Private Sub pcbMoveLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call MoveLeft()
        End If
    End Sub

    Private Sub pcbMoveRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call MoveRight()
        End If
    End Sub

    Private Sub pcbMoveUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call MoveUp()
        End If
    End Sub

    Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Call SetTechnicalNames()
        End If
    End Sub

#End Region

#Region "setter"

    ''' <summary>
    ''' Rebuilds the selected list from pFilterDimensionPool, with the text in the first column, the
    ''' InfoObject in the second and the dimension object in Tag. With an empty pool it returns
    ''' before clearing, so the list keeps its items.
    ''' </summary>
    Private Sub SetFilteredDimensions()
        Dim lDimension As BExDimension
        Dim lAddItem As ListViewItem

        If pFilterDimensionPool.Count = 0 Then Exit Sub
        ltvSelectedDimensions.Items.Clear()
        For Each lDimension In pFilterDimensionPool

            Dim lArray(1) As String
            lArray(0) = lDimension.Text
            lArray(1) = lDimension.InfoObject
            lAddItem = New ListViewItem(lArray)
            lAddItem.Tag = lDimension
            ltvSelectedDimensions.Items.AddRange(New ListViewItem() {lAddItem})

        Next lDimension

    End Sub

    ''' <summary>
    ''' Button captions and images are set on every call, even when the method exits early because
    ''' no request is present.
    ''' </summary>
    Private Sub SetDimensionPool()
        lblChangeOrder.Text = BExAddInTexts.ChangeOrder
        btnMoveDown.ImageList = BExSharedImageList.SmallImageList
        btnMoveDown.ImageIndex = 18
        btnMoveUp.ImageList = BExSharedImageList.SmallImageList
        btnMoveUp.ImageIndex = 22
        btnMoveLeft.ImageList = BExSharedImageList.SmallImageList
        btnMoveLeft.ImageIndex = 19
        btnMoveRight.ImageList = BExSharedImageList.SmallImageList
        btnMoveRight.ImageIndex = 20

        If pRequest Is Nothing Then Exit Sub
        ' A request without dimensions removes the dimensions tab entirely, instead of showing two
        ' empty lists.
        If pRequest.Dimensions.Count = 0 Then
            TabControl1.TabPages.Remove(tabSpecific)
            Exit Sub
        End If

        Dim lDimension As BExDimension
        Dim lAddItem As ListViewItem

        ltvDimensionPool.Items.Clear()
        For Each lDimension In pRequest.Dimensions
            ' ArrayList.Contains compares with Equals, so a dimension is left out of the pool only
            ' if it matches an object found through pRequest.Dimensions in InitializeSettings.
            If Not pFilterDimensionPool.Contains(lDimension) Then

                Dim lArray(1) As String
                lArray(0) = lDimension.Text
                lArray(1) = lDimension.InfoObject
                lAddItem = New ListViewItem(lArray)
                lAddItem.Tag = lDimension
                ltvDimensionPool.Items.AddRange(New ListViewItem() {lAddItem})
            End If
        Next lDimension

    End Sub

    ''' <summary>
    ''' Switches list captions between the plain text and "text [InfoObject] ", rebuilding each
    ''' caption from the dimension in the item's Tag. The second column is not touched, so the
    ''' values saved by ClickOkay do not depend on this display mode.
    ''' </summary>
    Private Sub SetTechnicalNames()
        pTechnicalNames = Not pTechnicalNames

        If pTechnicalNames Then
            Dim lAddItem, lAddItem1 As ListViewItem
            Dim lDimension As BExDimension

            For Each lAddItem In ltvDimensionPool.Items
                lDimension = CType(lAddItem.Tag, BExDimension)
                lAddItem.Text = lDimension.Text & " [" & lDimension.InfoObject & "] "
            Next lAddItem

            For Each lAddItem1 In ltvSelectedDimensions.Items
                lDimension = CType(lAddItem1.Tag, BExDimension)
                lAddItem1.Text = lDimension.Text & " [" & lDimension.InfoObject & "] "
            Next lAddItem1
        Else
            Dim lAddItem, lAddItem1 As ListViewItem
            Dim lDimension As BExDimension

            For Each lAddItem In ltvDimensionPool.Items
                lDimension = CType(lAddItem.Tag, BExDimension)
                lAddItem.Text = lDimension.Text
            Next lAddItem

            For Each lAddItem1 In ltvSelectedDimensions.Items
                lDimension = CType(lAddItem1.Tag, BExDimension)
                lAddItem1.Text = lDimension.Text
            Next lAddItem1

        End If
        ' Refreshed after the toggle because the technical-names button text and tooltip depend on
        ' pTechnicalNames.
        Call SetTooltips()
        Call SetAccessibilityNames()
    End Sub

    ''' <summary>
    ''' The technical-names button tooltip names the action the next click will do, so it follows
    ''' pTechnicalNames.
    ''' </summary>
    Private Sub SetTooltips()
        ttpFilterProperty.SetToolTip(btnMoveDown, BExAddInTexts.MoveTheSelectedDisplayedDimensionDown)
        ttpFilterProperty.SetToolTip(btnMoveLeft, BExAddInTexts.RemoveSelectedDimensionsFromTheDisplayedDimensions)
        ttpFilterProperty.SetToolTip(btnMoveRight, BExAddInTexts.AddTheSelectedDimensionsToTheDisplayedDimensions)
        ttpFilterProperty.SetToolTip(btnMoveUp, BExAddInTexts.MoveTheSelectedDisplayedDimensionUp)

        If pTechnicalNames Then
            ttpFilterProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
        Else
            ttpFilterProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same texts and pTechnicalNames rule as SetTooltips, for screen readers.
    ''' </summary>
    Private Sub SetAccessibilityNames()
        btnMoveDown.AccessibleName = BExAddInTexts.MoveTheSelectedDisplayedDimensionDown
        btnMoveLeft.AccessibleName = BExAddInTexts.RemoveSelectedDimensionsFromTheDisplayedDimensions
        btnMoveRight.AccessibleName = BExAddInTexts.AddTheSelectedDimensionsToTheDisplayedDimensions
        btnMoveUp.AccessibleName = BExAddInTexts.MoveTheSelectedDisplayedDimensionUp

        If pTechnicalNames Then
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
        Else
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
        End If

        ltvDimensionPool.AccessibleName = BExAddInTexts.AvailableDimensions
        ltvSelectedDimensions.AccessibleName = BExAddInTexts.SelectedDimensions
    End Sub
#End Region


#Region "GUI Events"
    ''' <summary>
    ''' Shows the full item name on hover, which helps when the text box is too narrow to display
    ''' it.
    ''' </summary>
    Private Sub txbItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        ttpFilterProperty.SetToolTip(txbItemName, txbItemName.Text)
    End Sub
#End Region

#End Region

End Class
