' Implements the properties dialog for a navigation block item: it loads the item's serialized
' settings into the controls, lets the user choose which data provider dimensions are displayed
' and in what order, and sends the result back as a single SET_PROPERTIES command. On load,
' InitializeSettings copies each stored value into a control or sub-control, and Init sets the
' localized texts and the starting tab. Changing the data provider runs GetRequest and rebuilds
' the two dimension lists from the new request. Buttons, double-clicks and drag and drop move
' items between the available list and the selected list. ClickOkay collects every setting into
' one BExParameter and hands it to the application.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication

<CLSCompliant(False)> Partial Public Class BExItemNavBlockProperties
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The navigation block item being edited; its settings are read on load and ClickOkay hands
    ''' the collected settings to its Application.
    ''' </summary>
    Dim pItem As BExExcelItem
    Dim pDimensionPool As DataTable
    Dim pDisplayedDimensions As DataTable
    ''' <summary>
    ''' BExDimension objects restored from the item's DISPLAY_DIMENSIONS setting; SetDimensionPool
    ''' leaves these out of the available list, and DataProviderSet empties it when the provider
    ''' changes.
    ''' </summary>
    Dim pDisplayDimensionPool As ArrayList = New ArrayList()
    ''' <summary>
    ''' Query request of the currently chosen data provider, set only by GetRequest; Nothing when
    ''' that provider cannot be found, in which case both dimension lists are cleared when rebuilt.
    ''' </summary>
    Dim pRequest As BExRequest
    ''' <summary>
    ''' Whether list items show the technical name in brackets; SetTechnicalNames toggles it, and
    ''' the tooltip and accessible name of the toggle button follow it.
    ''' </summary>
    Dim pTechnicalNames As Boolean
    Const cTextWidth As Integer = 100
    ''' <summary>
    ''' Shared by every instance of the dialog, so the next dialog opened in the same session starts
    ''' on the tab that was selected when OK was last pressed.
    ''' </summary>
    Shared psDefaultTabName As String

#Region " other Methods "

    ''' <summary>
    ''' The item is stored before the form is built because the Load handler and InitializeSettings
    ''' both read it.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
		MyBase.New()
        pItem = iItem
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#End Region

#Region "Handler"

    ''' <summary>
    ''' The context menu control is created here, before InitializeSettings runs, because
    ''' InitializeSettings calls its SetSettings; Init runs after the settings so it can choose the
    ''' starting tab and set the texts.
    ''' </summary>
    Private Sub BExItemNavBlockProperties_Load(ByVal iSender As Object, ByVal iEventArgs As EventArgs) Handles MyBase.Load
        ' Create Context Menu 
        pContextMenuDisplay = New BExContextMenuDisplay(pItem)
        tabContextMenu.Controls.Add(pContextMenuDisplay)
        pContextMenuDisplay.Location = New System.Drawing.Point(8, 8)
        pContextMenuDisplay.Name = "pContextMenuDisplay"
        pContextMenuDisplay.Size = New System.Drawing.Size(336, 192)
        pContextMenuDisplay.TabIndex = 0

        'Initalize settings
		InitializeSettings(pItem)
		Init()
    End Sub

    Private Sub btnMoveDown_Click(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles btnMoveDown.Click
        MoveDown()
    End Sub
    Private Sub btnMoveLeft_Click(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles btnMoveLeft.Click
        MoveLeft()
    End Sub
    Private Sub btnMoveRight_Click(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles btnMoveRight.Click
        MoveRight()
    End Sub
    Private Sub btnMoveUp_Click(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles btnMoveUp.Click
        MoveUp()
    End Sub

	Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Try
			Dim frmDisplayWBProperties As BExWBProperties = New BExWBProperties(pItem.Application)
			frmDisplayWBProperties.Show()
		Catch ex As Exception
			BExXMessage.RaiseXMessage(ex)
		End Try
	End Sub

    ''' <summary>
    ''' Horizontal display uses a fixed number of dimensions per row and no clipping, which matches
    ''' ClickOkay sending CLIPMODEY as FULLSIZE in that case.
    ''' </summary>
    Private Sub cbxDisplayStyle_CheckedChanged(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles cbxDisplayStyle.CheckedChanged

        If cbxDisplayStyle.Checked = True Then
            nudNumDimsPerRow.Enabled = True
            pClippingDisplay.Enabled = False
        Else
            nudNumDimsPerRow.Enabled = False
            pClippingDisplay.Enabled = True
        End If

    End Sub

    'if button is clicked values are transferred to BEx Item class
    '---------------------------------------------------------------------------------------------
    Protected Sub ClickOkay(ByVal iSender As System.Object, ByVal iEventArgs As EventArgs) Handles cmdOkay.Click
        Dim i As Integer
        Dim lValue As String
        Dim lParam As New api.BExParameter

        ' An empty or blank target range stops the whole apply step: nothing is sent and the
        ' dialog stays open.
        If Trim(pRangeDisplay.Range) = "" Then

            MsgBox(BExAddInTexts.PleaseEnterACorrectRange, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
            Exit Sub

        End If

        lParam.Add("ITEM_NAME", 0, Trim(tbxItemName.Text))
        lParam.Add("EXCEL_NAME", 0, pItem.ExcelName)

        ' Only the two style values CLASSIC and CUSTOM are written; InitializeSettings treats any
        ' value other than CLASSIC as custom.
        If rdbClassicStyle.Checked Then

            lValue = "CLASSIC"

        Else

            lValue = "CUSTOM"

        End If

        lParam.Add("NAV_BLOCK_STYLE", 0, lValue)

        'TargetDataProvider
        utlTargetDataProviderDisplay.ApplySettings(lParam)


        'Context Menu settings
        lParam.Add("FORMAT", 0, lValue)
        ' FORMAT is added with the value still in lValue, which at this point is the style chosen
        ' just above (CLASSIC or CUSTOM).
        pContextMenuDisplay.ApplySettings(lParam)

        'DataProviderName
        pDataProviderDisplay.ApplySettings(lParam)

        'ItemPosition
        pRangeDisplay.ApplySettings(lParam)

        'ClippingYDisplay
        pClippingDisplay.ApplySettings(lParam)

        ' Boolean options are stored as "X" for on and an empty string for off, the same form
        ' InitializeSettings tests against "" when it reads them back.
        If cbxAutoFit.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("AUTOFIT", 0, lValue)

        If cbxDisplayStyle.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_STYLE", 0, lValue)

        If cbxDisplayFilterTexts.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_FILTER_TEXTS", 0, lValue)

        If cbxDisplayIcons.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_ICONS", 0, lValue)

        If cbxAllowNavigation.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("ALLOW_NAVIGATION", 0, lValue)

        ' NUMBER_OF_DIMS_PER_ROW and CLIPMODEY are added after the clipping display has written
        ' its own settings; when horizontal display is off, the row count is sent as "0".
        If cbxDisplayStyle.Checked Then

            lParam.Add("NUMBER_OF_DIMS_PER_ROW", 0, nudNumDimsPerRow.Text.ToString())
            lParam.Add("CLIPMODEY", 0, "FULLSIZE")

        Else

            lParam.Add("NUMBER_OF_DIMS_PER_ROW", 0, "0")

        End If

        If cbxDimOnColumns.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_DIMS_ON_COLUMNS", 0, lValue)

        If cbxDimOnRows.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_DIMS_ON_ROWS", 0, lValue)

        If cbxDimOnSlicer.Checked Then

            lValue = "X"

        Else

            lValue = ""

        End If

        lParam.Add("DISPLAY_DIMS_ON_SLICER", 0, lValue)

        ' Each selected dimension is written under its list position as the index, so the order on
        ' screen becomes the stored order. The dimension is looked up in pRequest by the
        ' InfoObject text held in the item's second column.
        If ltvSelectedDimensions.Items.Count > 0 Then

            For i = 0 To ltvSelectedDimensions.Items.Count - 1

                lParam.Add("DISPLAY_DIMENSIONS", i, pRequest.Dimensions(ltvSelectedDimensions.Items.Item(i).SubItems(1).Text).InfoObject)

            Next

        End If
        ' Remembered so that Init can reopen the next dialog on this tab.
        psDefaultTabName = TabControl1.SelectedTab.Name
        lParam.Add("CMD", 0, "SET_PROPERTIES")

        ' Every setting travels in this one parameter set, routed by the CMD value; setting
        ' DialogResult afterwards closes the modal dialog.
        pItem.Application.Process(lParam)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdTechnicalNames_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTechnicalNames.Click
        SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Runs when the user picks another data provider. The request is fetched again, the restored
    ''' selection is dropped, and every dimension of the new request goes back to the available
    ''' list.
    ''' </summary>
    Private Sub DataProviderSet() Handles pDataProviderDisplay.DataProviderChanged

        Try
            If pDataProviderDisplay.DataProviderName IsNot Nothing Then
                GetRequest()
                pDisplayDimensionPool.Clear()
                SetDimensionPool()
                ltvSelectedDimensions.Items.Clear()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Name of the list view a drag started from; DragDrop compares it with the target so that
    ''' dropping onto the source list does nothing.
    ''' </summary>
    Private pSender As String
    ''' <summary>
    ''' Handles drags from either list. Each dragged item is rebuilt from its first two columns and
    ''' its Tag (the BExDimension), and the copies are packed under a custom format name that
    ''' DragEnter and DragDrop look for.
    ''' </summary>
    Private Sub ListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ltvSelectedDimensions.ItemDrag, ltvDimensionPool.ItemDrag
        Dim i As Integer
        Dim lSubItem As ListViewItem.ListViewSubItem
        Dim lMainItem As ListViewItem
        Dim lItems(sender.SelectedItems.Count - 1) As ListViewItem
        i = 0
        For i = 0 To sender.SelectedItems.Count - 1
            pSender = sender.SelectedItems(i).listview.name
            Dim fields(0) As String
            fields(0) = sender.SelectedItems(i).SubItems(0).Text
            lMainItem = New ListViewItem(fields)
            lSubItem = New ListViewItem.ListViewSubItem
            lSubItem.Text = sender.SelectedItems(i).SubItems(1).Text
            lMainItem.SubItems.Add(lSubItem)
            lMainItem.Tag = sender.SelectedItems(i).Tag
            lItems(i) = lMainItem
        Next i
        sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem()", lItems), DragDropEffects.Copy)
    End Sub
    ''' <summary>
    ''' Only data in the list-item format set by ItemDrag is accepted; anything else shows the
    ''' no-drop cursor.
    ''' </summary>
    Private Sub ListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ltvSelectedDimensions.DragEnter, ltvDimensionPool.DragEnter
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem()") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' For each dropped copy, the copy is added to the target list and the first selected item of
    ''' the other list is removed. For example, two items dragged from the available list into the
    ''' selected list add two copies there and remove two selected items from the available list.
    ''' </summary>
    Private Sub ListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ltvSelectedDimensions.DragDrop, ltvDimensionPool.DragDrop
        Dim liItems As System.Windows.Forms.ListViewItem()
        Dim i As Integer
        liItems = e.Data.GetData("System.Windows.Forms.ListViewItem()")
        i = 0
        For Each liItem As ListViewItem In liItems
            If Not pSender = sender.name Then
                sender.Items.Add(liItems(i))
                If sender Is ltvDimensionPool Then
                    ltvSelectedDimensions.Items.Remove(ltvSelectedDimensions.SelectedItems.Item(0))
                Else
                    ltvDimensionPool.Items.Remove(ltvDimensionPool.SelectedItems.Item(0))
                End If
            End If
            i = i + 1
        Next liItem
    End Sub

    ''' <summary>
    ''' Raised by the range control with the result of its range check, so OK is usable only while
    ''' the entered range is valid.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        cmdOkay.Enabled = iCorrect
    End Sub

    ''' <summary>
    ''' Brings the front end up to date before reading the provider. If the connection is lost, the
    ''' exception is kept in the form's Tag and the dialog closes with Abort, so the caller can
    ''' inspect it; pRequest keeps its old value in that case.
    ''' </summary>
    Private Sub GetRequest()
        Dim lPdp As BExDataProvider
        Dim lDp As String

        Try
            pItem.Application.FrontendUpdate(False, False)
        Catch ex As BExApplication.BExConnectionLostException
            Me.Tag = ex
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try

        lDp = pDataProviderDisplay.DataProviderName

        ' The provider is looked up by the name shown in the data provider control; a missing
        ' provider leaves pRequest as Nothing, which the list builders treat as "clear
        ' everything".
        lPdp = pItem.Application.DataProviders.Item(lDp)

        If lPdp IsNot Nothing Then

            pRequest = lPdp.Request

        Else

            pRequest = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Sets the localized captions and the window icon, passes the worksheet and workbook names to
    ''' the range control, and picks the starting tab.
    ''' </summary>
    Private Sub Init()
        Dim rm As New System.Resources.ResourceManager(GetType(BExItemNavBlockProperties))

        Icon = CType(rm.GetObject("$this.Icon"), System.Drawing.Icon)
        lblItemName.Text = BExAddInTexts.NavigationPaneName
        cmdCancel.Text = BExAddInTexts.Cancel
        cmdOkay.Text = BExAddInTexts.Ok
        tabContextMenu.Text = BExAddInTexts.ContextMenu
        Text = BExAddInTexts.NavigationPaneProperties

        cbxAutoFit.Text = BExAddInTexts.AutoFit
        cbxDisplayStyle.Text = BExAddInTexts.DisplayDimensionsHorizontally
        cbxDisplayFilterTexts.Text = BExAddInTexts.DisplayFilterTexts
        cbxDisplayIcons.Text = BExAddInTexts.DisplayIcons
        cbxAllowNavigation.Text = BExAddInTexts.AllowNavigation
        lblNumOfDimsPerRow.Text = BExAddInTexts.NumberOfDimensionsPerRow
        cbxDimOnColumns.Text = BExAddInTexts.ShowDimensionsOnColumns
        cbxDimOnRows.Text = BExAddInTexts.ShowDimensionsOnRows
        cbxDimOnSlicer.Text = BExAddInTexts.ShowDimensionsonFreeCharacteristics
        tabDisplaySettings.Text = BExAddInTexts.DisplaySettings
        tabGeneral.Text = BExAddInTexts.General
        tabDimesions.Text = BExAddInTexts.Dimensions
        ltvDimensionPool.Columns.Item(0).Text = BExAddInTexts.AvailableDimensions
        ltvSelectedDimensions.Columns.Item(0).Text = BExAddInTexts.SelectedDimensions
        tabTargetDataProvider.Text = BExAddInTexts.TargetDataProvider
        lblChangeOrder.Text = BExAddInTexts.ChangeOrder
        rdbClassicStyle.Text = BExAddInTexts.ClassicStyle
        rdbCustomStyle.Text = BExAddInTexts.CustomStyle
        grbDisplayStyle.Text = BExAddInTexts.DisplayStyle

        pRangeDisplay.WorksheetName = pItem.Worksheet.Name

        tabClipping.Text = BExAddInTexts.Clipping

        cmdTechnicalNames.ImageList = BExSharedImageList.SmallImageList
        cmdTechnicalNames.ImageIndex = 419

        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        SetTooltips()
        ' A remembered tab name that matches no current page leaves the selection unchanged; this
        ' can happen because InitializeSettings removes some pages.
        If psDefaultTabName <> "" Then
            Dim p As TabPage
            For Each p In TabControl1.TabPages
                If psDefaultTabName = p.Name Then
                    TabControl1.SelectedTab = p
                End If
            Next
        Else
            TabControl1.SelectedTab = TabControl1.TabPages()(0)
        End If

        ' The online help link is set up only while a server connection exists, since the address
        ' comes from the URL services.
        If CommunicationFactory.Connected Then
            hlpNavPane.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.CreateNavigationPane, "", Nothing)
            hlpNavPane.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)
        End If

    End Sub

	''' <summary>
	''' Reads the item's serialized settings into a parameter set and copies each value into its
	''' control. The context menu and target data provider tabs are taken off the tab control here,
	''' so their settings are still loaded and written back but the user cannot see them.
	''' </summary>
	Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
		Dim lHashList As System.Collections.IDictionary = New Hashtable
        Dim lParam As api.BExParameter
        Dim lDimension As BExDimension


        lParam = BExExcelItem.CopyTo(iItem.Serialize())

        'Set settings

        pItem = iItem
        TabControl1.TabPages.Remove(tabContextMenu)
        TabControl1.TabPages.Remove(tabTargetDataProvider)

        pContextMenuDisplay.SetSettings(iItem, lParam)
        pDataProviderDisplay.SetSettings(iItem, lParam)
        pRangeDisplay.SetSettings(iItem, lParam)
        pClippingDisplay.SetSettings(iItem, lParam)
        ' Values are read with index 0 because each single-valued setting is stored at that
        ' position; only DISPLAY_DIMENSIONS uses several indexes.
        tbxItemName.Text = lParam.Item("ITEM_NAME", 0)

        utlTargetDataProviderDisplay.SetSettings(iItem, lParam)


        If lParam.Item("NAV_BLOCK_STYLE", 0) = "CLASSIC" Then

            rdbClassicStyle.Checked = True

        Else

            rdbCustomStyle.Checked = True

        End If


        If lParam.Item("AUTOFIT", 0) = "" Then

            cbxAutoFit.Checked = False

        Else

            cbxAutoFit.Checked = True

        End If

        ' With horizontal display off, the row count is shown as 0, matching the "0" that
        ' ClickOkay sends in that state.
        If lParam.Item("DISPLAY_STYLE", 0) = "" Then

            cbxDisplayStyle.Checked = False

            nudNumDimsPerRow.Text = "0"

        Else
            cbxDisplayStyle.Checked = True
            nudNumDimsPerRow.Enabled = True
            nudNumDimsPerRow.Text = lParam.Item("NUMBER_OF_DIMS_PER_ROW", 0)

        End If

        If lParam.Item("DISPLAY_FILTER_TEXTS", 0) = "" Then

            cbxDisplayFilterTexts.Checked = False

        Else

            cbxDisplayFilterTexts.Checked = True

        End If

        If lParam.Item("DISPLAY_ICONS", 0) = "" Then

            cbxDisplayIcons.Checked = False

        Else

            cbxDisplayIcons.Checked = True

        End If

        If lParam.Item("ALLOW_NAVIGATION", 0) = "" Then

            cbxAllowNavigation.Checked = False

        Else

            cbxAllowNavigation.Checked = True

        End If

        If lParam.Item("DISPLAY_DIMS_ON_ROWS", 0) = "" Then

            cbxDimOnRows.Checked = False

        Else

            cbxDimOnRows.Checked = True

        End If

        If lParam.Item("DISPLAY_DIMS_ON_COLUMNS", 0) = "" Then

            cbxDimOnColumns.Checked = False

        Else

            cbxDimOnColumns.Checked = True

        End If

        If lParam.Item("DISPLAY_DIMS_ON_SLICER", 0) = "" Then

            cbxDimOnSlicer.Checked = False

        Else

            cbxDimOnSlicer.Checked = True

        End If

        ' Stored dimensions are resolved against the current request by position 0 to Count-1.
        ' They can only be resolved if pRequest is already set; otherwise the loop adds nothing
        ' and the lists keep their current contents.
        lHashList = lParam.ItemList("DISPLAY_DIMENSIONS")

        Dim i As Integer
        For i = 0 To lHashList.Count - 1

            lDimension = Nothing
            If pRequest IsNot Nothing Then lDimension = pRequest.Dimensions(lHashList.Item(i))
            If Not lDimension Is Nothing Then

                pDisplayDimensionPool.Add(lDimension)

            End If

        Next

        ' The lists are rebuilt only when at least one stored dimension was found.
        If pDisplayDimensionPool.Count > 0 Then

            SetDisplayedDimensions()
            SetDimensionPool()

        End If

    End Sub

    Private Sub ltvDimensionPool_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltvDimensionPool.DoubleClick
        MoveRight()
    End Sub

    Private Sub ltvSelectedDimensions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltvSelectedDimensions.DoubleClick
        MoveLeft()
    End Sub
    ''' <summary>
    ''' Moves each selected item one place down by inserting a copy two places further on and then
    ''' deleting the original. For example, in A,B,C with A selected, the copy goes to index 2
    ''' (A,B,A',C), and removing A leaves B,A',C. The last item is left where it is.
    ''' </summary>
    Private Sub MoveDown()
        Dim oArrRemove As New ArrayList
        If ltvSelectedDimensions.SelectedItems.Count = 0 Then

        Else

            For lIntCount As Integer = 0 To ltvSelectedDimensions.SelectedItems.Count - 1

                Dim lintNewIndex As Integer = ltvSelectedDimensions.SelectedItems.Item(lIntCount).Index + 1

                If lintNewIndex <> ltvSelectedDimensions.Items.Count Then
                    Dim aItem(1) As String

                    aItem(0) = ltvSelectedDimensions.SelectedItems.Item(lIntCount).SubItems(0).Text
                    aItem(1) = ltvSelectedDimensions.SelectedItems.Item(lIntCount).SubItems(1).Text
                    Dim lItemCopy As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(aItem)
                    lItemCopy.Tag = ltvSelectedDimensions.SelectedItems.Item(lIntCount).Tag
                    ltvSelectedDimensions.Items.Insert(lintNewIndex + 1, lItemCopy)
                    oArrRemove.Add(ltvSelectedDimensions.SelectedItems.Item(lIntCount))
                End If
            Next
            ' Originals are removed only after the loop, because removing them inside it would
            ' change SelectedItems while it is being indexed.
            For Each lVar As ListViewItem In oArrRemove

                Call lVar.Remove()

            Next
        End If

    End Sub
    ''' <summary>
    ''' Moves the selected items out of the displayed list by appending copies, with text,
    ''' InfoObject column and Tag, to the available list and then deleting the originals.
    ''' </summary>
    Private Sub MoveLeft()
        Dim oArrRemove As New ArrayList
        If ltvSelectedDimensions.SelectedItems.Count = 0 Then
        Else
            For i As Integer = 0 To ltvSelectedDimensions.SelectedItems.Count - 1
                Dim aItem(1) As String

                aItem(0) = ltvSelectedDimensions.SelectedItems.Item(i).SubItems(0).Text
                aItem(1) = ltvSelectedDimensions.SelectedItems.Item(i).SubItems(1).Text
                Dim lItemCopy As New System.Windows.Forms.ListViewItem(aItem)
                lItemCopy.Tag = ltvSelectedDimensions.SelectedItems.Item(i).Tag
                ltvDimensionPool.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItemCopy})
                oArrRemove.Add(ltvSelectedDimensions.SelectedItems.Item(i))
            Next
            For Each lVar As ListViewItem In oArrRemove

                Call lVar.Remove()

            Next
        End If

    End Sub
    ''' <summary>
    ''' The reverse of MoveLeft: selected available dimensions are appended, in selection order, to
    ''' the end of the displayed list.
    ''' </summary>
    Private Sub MoveRight()
        Dim oArrRemove As New ArrayList
        If ltvDimensionPool.SelectedItems.Count = 0 Then
        Else
            For i As Integer = 0 To ltvDimensionPool.SelectedItems.Count - 1
                Dim aItem(1) As String

                aItem(0) = ltvDimensionPool.SelectedItems.Item(i).SubItems(0).Text
                aItem(1) = ltvDimensionPool.SelectedItems.Item(i).SubItems(1).Text
                Dim lItemCopy As New System.Windows.Forms.ListViewItem(aItem)
                lItemCopy.Tag = ltvDimensionPool.SelectedItems.Item(i).Tag
                Me.ltvSelectedDimensions.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItemCopy})
                oArrRemove.Add(ltvDimensionPool.SelectedItems.Item(i))
            Next
            For Each lVar As ListViewItem In oArrRemove

                Call lVar.Remove()
            Next

        End If

    End Sub
    ''' <summary>
    ''' Moves each selected item one place up by inserting a copy before it and deleting the
    ''' original. Subtracting the loop counter allows for copies already inserted above in the same
    ''' pass. For example, with A,B,C,D and B,C selected: B gives index 1, and its copy goes to 0; C
    ''' is now at 3, 3-1=2, and its copy goes to 1; after removal the list is B,C,A,D. An item whose
    ''' computed index is 0 is not moved.
    ''' </summary>
    Private Sub MoveUp()


        Dim oArrRemove As New ArrayList
        If ltvSelectedDimensions.SelectedItems.Count = 0 Then

        Else

            For lIntCount As Integer = 0 To ltvSelectedDimensions.SelectedItems.Count - 1

                Dim lintNewIndex As Integer = ltvSelectedDimensions.SelectedItems.Item(lIntCount).Index - lIntCount

                If lintNewIndex <> 0 Then
                    Dim aItem(1) As String

                    aItem(0) = ltvSelectedDimensions.SelectedItems.Item(lIntCount).SubItems(0).Text
                    aItem(1) = ltvSelectedDimensions.SelectedItems.Item(lIntCount).SubItems(1).Text
                    Dim lItemCopy As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(aItem)
                    lItemCopy.Tag = ltvSelectedDimensions.SelectedItems.Item(lIntCount).Tag
                    ltvSelectedDimensions.Items.Insert(lintNewIndex - 1, lItemCopy)
                    oArrRemove.Add(ltvSelectedDimensions.SelectedItems.Item(lIntCount))
                End If
            Next
            For Each lVar As ListViewItem In oArrRemove

                Call lVar.Remove()

            Next
        End If
    End Sub

    Private Sub pcbMoveDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'search in the MouseUp-Event for the pressed button in order to react on
        'double-click
        If e.Button = MouseButtons.Left Then
            'Item moves down
            MoveDown()
        End If

    End Sub
    Private Sub pcbMoveLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'search in the MouseUp-Event for the pressed button in order to react on
        'double-click
        If e.Button = MouseButtons.Left Then
            'Removing Item from "selected dimensions"
            MoveLeft()
        End If

    End Sub
    Private Sub pcbMoveRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'search in the MouseUp-Event for the pressed button in order to react on
        'double-click
        If e.Button = MouseButtons.Left Then
            'Adding Item to "selected dimensions"
            MoveRight()
        End If

    End Sub
    Private Sub pcbMoveUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'search in the MouseUp-Event for the pressed button in order to react on
        'double-click
        If e.Button = MouseButtons.Left Then
            'Item moves up
            MoveUp()
        End If

    End Sub
    Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'search in the MouseUp-Event for the pressed button in order to react on
        'double-click
        If e.Button = MouseButtons.Left Then
            'Technical Namse are set
            SetTechnicalNames()
        End If

    End Sub

    ''' <summary>
    ''' Screen reader names for the move buttons and lists. The text of the technical-names button
    ''' describes the action a click will take, so it flips with pTechnicalNames.
    ''' </summary>
    Private Sub SetAccessibilityNames()
        btnMoveDown.AccessibleName = BExAddInTexts.MoveTheSelectedDisplayedDimensionDown
        btnMoveLeft.AccessibleName = BExAddInTexts.RemoveSelectedDimensionsFromTheDisplayedDimensions
        btnMoveRight.AccessibleName = BExAddInTexts.AddTheSelectedDimensionsToTheDisplayedDimensions
        btnMoveUp.AccessibleName = BExAddInTexts.MoveTheSelectedDisplayedDimensionUp
        ltvDimensionPool.AccessibleName = BExAddInTexts.AvailableDimensions
        ltvSelectedDimensions.AccessibleName = BExAddInTexts.PoolOfDisplayedDimensions
        ltvSelectedDimensions.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        ltvDimensionPool.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        If pTechnicalNames Then
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
        Else
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the displayed list from pDisplayDimensionPool, keeping its order. Each item carries
    ''' the dimension text, its InfoObject in the second column, and the BExDimension itself as Tag,
    ''' which SetTechnicalNames and ClickOkay rely on.
    ''' </summary>
    Private Sub SetDisplayedDimensions()
        Dim lDimension As BExDimension
        Dim lItem As System.Windows.Forms.ListViewItem
        Dim fields(1) As String

        'If request does not exist anymore, we have to clear everything
        If pRequest Is Nothing Then
            ltvSelectedDimensions.Items.Clear()
            pDisplayDimensionPool.Clear()
        End If

        ' When the pool is empty the displayed list is left unchanged rather than cleared (unless
        ' the request is missing, handled above).
        If pDisplayDimensionPool.Count = 0 Then
            Exit Sub
        End If

        ltvSelectedDimensions.Items.Clear()

        For Each lDimension In pDisplayDimensionPool

            fields(0) = lDimension.Text
            fields(1) = lDimension.InfoObject
            lItem = New ListViewItem(fields)
            lItem.Tag = lDimension
            ltvSelectedDimensions.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItem})
        Next

    End Sub

    'set of displayed dimensions and creates a table of not displayed dimensions
    Private Sub SetDimensionPool()
        ' Besides filling the list, this assigns the move button images on every call.
        Dim lDimension As BExDimension
        Dim lItem As System.Windows.Forms.ListViewItem
        Dim fields(1) As String

        lblChangeOrder.Text = BExAddInTexts.ChangeOrder
        btnMoveDown.ImageList = BExSharedImageList.SmallImageList
        btnMoveDown.ImageIndex = 18
        btnMoveUp.ImageList = BExSharedImageList.SmallImageList
        btnMoveUp.ImageIndex = 22
        btnMoveRight.ImageList = BExSharedImageList.SmallImageList
        btnMoveRight.ImageIndex = 20
        btnMoveLeft.ImageList = BExSharedImageList.SmallImageList
        btnMoveLeft.ImageIndex = 19

        'If request does not exist anymore, we have to clear everything
        If pRequest Is Nothing Then
            ltvDimensionPool.Items.Clear()
            pDisplayDimensionPool.Clear()
        Else

            ' remove Dimensionstab if there are none available 
            If pRequest.Dimensions.Count = 0 Then
                TabControl1.TabPages.Remove(tabDimesions)
            Else
                ltvDimensionPool.Items.Clear()

                For Each lDimension In pRequest.Dimensions

                    ' Uses the ArrayList's Contains, so a dimension is skipped when it is equal to
                    ' an entry already chosen for display; the two lists together then hold each
                    ' request dimension once.
                    If pDisplayDimensionPool.Contains(lDimension) Then
                    Else
                        fields(0) = lDimension.Text
                        fields(1) = lDimension.InfoObject
                        lItem = New ListViewItem(fields)
                        lItem.Tag = lDimension
                        ltvDimensionPool.Items.AddRange(New System.Windows.Forms.ListViewItem() {lItem})
                    End If

                Next

            End If

        End If
    End Sub
    ''' <summary>
    ''' Tooltips for the move buttons, and for the technical-names button a text that depends on its
    ''' current state; it is called again after each toggle.
    ''' </summary>
    Private Sub SetTooltips()
        ttpNavBlockProperty.SetToolTip(btnMoveDown, BExAddInTexts.MoveTheSelectedDisplayedDimensionDown)
        ttpNavBlockProperty.SetToolTip(btnMoveLeft, BExAddInTexts.RemoveSelectedDimensionsFromTheDisplayedDimensions)
        ttpNavBlockProperty.SetToolTip(btnMoveRight, BExAddInTexts.AddTheSelectedDimensionsToTheDisplayedDimensions)
        ttpNavBlockProperty.SetToolTip(btnMoveUp, BExAddInTexts.MoveTheSelectedDisplayedDimensionUp)
        If pTechnicalNames Then
            ttpNavBlockProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
        Else
            ttpNavBlockProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
        End If
    End Sub
    ''' <summary>
    ''' Flips the flag first and then rewrites the text of every item in both lists from its Tag.
    ''' For example, a dimension with text Customer and InfoObject 0CUSTOMER shows as "Customer
    ''' [0CUSTOMER] " when technical names are on, and as "Customer" when they are off. Each item's
    ''' Tag must therefore hold a BExDimension.
    ''' </summary>
    Private Sub SetTechnicalNames()
        pTechnicalNames = Not pTechnicalNames
        Dim lDimension As BExDimension
        Dim lItem As ListViewItem
        If pTechnicalNames Then
            For Each lItem In ltvDimensionPool.Items
                lDimension = lItem.Tag
                lItem.Text = lDimension.Text + " [" + lDimension.InfoObject + "] "
            Next
            For Each lItem In ltvSelectedDimensions.Items
                lDimension = lItem.Tag
                lItem.Text = lDimension.Text + " [" + lDimension.InfoObject + "] "
            Next
        Else
            For Each lItem In ltvDimensionPool.Items
                lDimension = lItem.Tag
                lItem.Text = lDimension.Text
            Next
            For Each lItem In ltvSelectedDimensions.Items
                lDimension = lItem.Tag
                lItem.Text = lDimension.Text
            Next
        End If

        ' Refreshed after the toggle so the button's tooltip and accessible name describe the next
        ' click.
        SetTooltips()
        SetAccessibilityNames()
    End Sub

    ''' <summary>
    ''' The dimension visibility group box is disabled when no tab is selected. On the display
    ''' settings tab it is enabled only when the displayed-dimension table exists and has no rows.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab Is Nothing Then
            gbxShowDimensions.Enabled = False
        Else
            If TabControl1.SelectedTab.Name = tabDisplaySettings.Name AndAlso Not pDisplayedDimensions Is Nothing Then
                If pDisplayedDimensions.Rows.Count > 0 Then
                    gbxShowDimensions.Enabled = False
                Else
                    gbxShowDimensions.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the full item name as a tooltip, which helps when the name is longer than the box.
    ''' </summary>
    Private Sub tbxItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxItemName.MouseHover
        ttpNavBlockProperty.SetToolTip(tbxItemName, tbxItemName.Text)
    End Sub

#End Region

End Class
