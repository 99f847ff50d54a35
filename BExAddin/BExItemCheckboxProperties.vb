' Edits the settings of a checkbox-group item in a modal form. On load the item is serialized into
' a parameter set, which is handed to the embedded context menu, data provider, target data
' provider and range controls before the form fills its own fields. The dimension list is built
' from the chosen data provider's request. It is rebuilt when the provider changes or when
' technical names are toggled. OK gathers every field back into a new parameter set under fixed
' keys, adds the SET_PROPERTIES command and passes it to the item's application, and a shared
' field remembers the selected tab for the next dialog.
Option Explicit On

Imports System.Windows.Forms

<CLSCompliant(False)> Public Class BExItemCheckboxProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The item is stored before InitializeComponent and before Load runs, because the Load handler
    ''' and everything it calls read pItem.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()

        pItem = iItem

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private pItem As BExExcelItem
    ''' <summary>
    ''' Holds the dimension saved on the item, found by its stored InfoObject in InitializeSettings.
    ''' GetDimensions uses it to preselect the matching combo entry, and it stays Nothing when no
    ''' dimension was saved.
    ''' </summary>
    Private pDimension As api.BExDimension

    'This variable saves the default name of the Tab Page which gets opened when you choose 
    'ITEM PROPERTIES from the Item Context Menu
    Private Shared psDefaultTabName As String

    ''' <summary>
    ''' Created in Load rather than by the designer. Its SetSettings and ApplySettings take part in
    ''' the same parameter round trip as the other embedded controls.
    ''' </summary>
    Private WithEvents pContextMenuDisplay As BExContextMenuDisplay

    ''' <summary>
    ''' Pairs a dimension object with its display text. The combo box shows ToString, and ClickOkay
    ''' and SetTechnicalNames cast SelectedItem back to this type to read the dimension from Key.
    ''' </summary>
    Private Class ComboBoxEntry

        Private pKey As Object
        Private pText As String

        Public ReadOnly Property Key() As Object
            Get
                Return pKey
            End Get
        End Property

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        Public Overrides Function ToString() As String
            Return pText
        End Function

    End Class

    ''' <summary>
    ''' Order matters here. The context menu control must exist before InitializeSettings calls its
    ''' SetSettings, and Init runs last because it removes tabs and then picks the tab to select.
    ''' </summary>
    Private Sub BExItemCheckboxProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pContextMenuDisplay = New BExContextMenuDisplay(pItem)
        Me.tabContextMenu.Controls.Add(pContextMenuDisplay)

        '
        'pContextMenuDisplay
        '
        Me.pContextMenuDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pContextMenuDisplay.Name = "pContextMenuDisplay"
        Me.pContextMenuDisplay.Size = New System.Drawing.Size(336, 192)
        Me.pContextMenuDisplay.TabIndex = 0

        InitializeSettings(pItem)
        Init()
    End Sub

    ''' <summary>
    ''' Shows the full selected text as a tooltip, since it may be cut off in the combo box; an
    ''' empty selection leaves the tooltip unchanged.
    ''' </summary>
    Private Sub cbxDimension_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDimension.MouseHover
        If cbxDimension.Text <> "" Then
            ttpCheckBoxProperty.SetToolTip(cbxDimension, cbxDimension.Text)
        End If
    End Sub


    Private Sub cbxReadMode_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxReadMode.MouseHover
        If cbxReadMode.Text <> "" Then
            ttpCheckBoxProperty.SetToolTip(cbxReadMode, cbxReadMode.Text)
        End If
    End Sub


    ''' <summary>
    ''' Builds a new parameter set from scratch, with every key at index 0. DIMENSION is written
    ''' only when a dimension entry is selected, and PRESENTATION and TEXTTYPE only when one of
    ''' their radio buttons is checked, so missing keys mean "not set".
    ''' </summary>
    Private Sub ClickOkay(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOkay.Click

        Dim lParameter As New api.BExParameter

        ' The target data provider settings go in first. The embedded controls add their keys to
        ' the same set further down.
        utlTargetDataProviderDisplay.ApplySettings(lParameter)

        lParameter.Add("ITEM_NAME", 0, txbItemName.Text)


        If Not (cbxDimension.SelectedItem Is Nothing) Then
            Dim lEntry As ComboBoxEntry = CType(cbxDimension.SelectedItem, ComboBoxEntry)
            Dim lValue As api.BExDimension = CType(lEntry.Key, api.BExDimension)
            If Not (lValue Is Nothing) Then
                lParameter.Add("DIMENSION", 0, lValue.InfoObject)
            End If
        End If

        ' The read mode is stored as its displayed text, for example "Posted values (Q)".
        ' InitializeSettings later puts that same text back into the combo box.
        lParameter.Add("READ_MODE", 0, cbxReadMode.Text)

        If rbKey.Checked Then
            lParameter.Add("PRESENTATION", 0, "KEY")
        ElseIf rbText.Checked Then
            lParameter.Add("PRESENTATION", 0, "TEXT")
        ElseIf rbKeyText.Checked Then
            lParameter.Add("PRESENTATION", 0, "KEY_TEXT")
        ElseIf rbTextKey.Checked Then
            lParameter.Add("PRESENTATION", 0, "TEXT_KEY")
        End If

        If rbDefault.Checked Then
            lParameter.Add("TEXTTYPE", 0, "DEFAULT")
        ElseIf rbLong.Checked Then
            lParameter.Add("TEXTTYPE", 0, "LONG")
        ElseIf rbMiddle.Checked Then
            lParameter.Add("TEXTTYPE", 0, "MIDDLE")
        ElseIf rbShort.Checked Then
            lParameter.Add("TEXTTYPE", 0, "SHORT")
        End If

        ' The up-down value is written as a string, for example "20", and InitializeSettings
        ' converts it back with CInt.
        lParameter.Add("MAX_DISPLAY_VALUE", 0, nupDisplayValues.Value.ToString())

        pContextMenuDisplay.ApplySettings(lParameter)

        pDataProviderDisplay.ApplySettings(lParameter)

        pRangeDisplay.ApplySettings(lParameter)

        ' The command key tells the application's Process call to apply these properties to the
        ' item.
        lParameter.Add("CMD", 0, "SET_PROPERTIES")

        Dim sIndicator As String

        ' Flags are stored as "X" when checked and as an empty string when not. InitializeSettings
        ' treats any non-empty value as checked.
        If cbxAutoFit.Checked = True Then
            sIndicator = "X"
        Else
            sIndicator = ""
        End If

        lParameter.Add("AUTOFIT", 0, sIndicator)

        If cbxDisplayStyle.Checked = True Then
            sIndicator = "X"
        Else
            sIndicator = ""
        End If

        lParameter.Add("DISPLAY_STYLE", 0, sIndicator)

        ' Saved before processing so that the next properties dialog opens on the same tab,
        ' matched by name in Init.
        psDefaultTabName = TabControl1.SelectedTab.Name

        pItem.Application.Process(lParameter)

        ' The dialog result ends ShowDialog; the form is not disposed here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim myWBProperties As New BExWBProperties(pItem.Application)
            myWBProperties.Show()
        Catch oEx As Exception
            BExXMessage.RaiseXMessage(oEx)
        End Try
    End Sub

    Private Sub cmdTechnicalNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTechnicalNames.Click
        SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' The range display raises RangeEntered with whether its range input is valid, and OK is
    ''' enabled only while it is.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        cmdOkay.Enabled = iCorrect
    End Sub

    ''' <summary>
    ''' Reads a copy of the item's serialized settings and spreads it across the embedded controls
    ''' and the fields on this form. For every key, an empty value counts as unset.
    ''' </summary>
    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)

        Dim lParameter As api.BExParameter = BExExcelItem.CopyTo(iItem.Serialize)

        pItem = iItem

        Me.pContextMenuDisplay.SetSettings(iItem, lParameter)
        ' This must run before the DIMENSION lookup below, which asks the data provider display
        ' for its provider name.
        pDataProviderDisplay.SetSettings(iItem, lParameter)

        Me.utlTargetDataProviderDisplay.SetSettings(iItem, lParameter)

        pRangeDisplay.SetSettings(iItem, lParameter)

        txbItemName.Text = lParameter.Item("ITEM_NAME", 0)
        If lParameter.Item("AUTOFIT", 0) = "" Then
            cbxAutoFit.Checked = False
        Else
            cbxAutoFit.Checked = True
        End If

        If lParameter.Item("DISPLAY_STYLE", 0) = "" Then
            cbxDisplayStyle.Checked = False
        Else
            cbxDisplayStyle.Checked = True
        End If

        ' The three read-mode choices are appended on each call, and this method runs once per
        ' Load.
        cbxReadMode.Items.Add("Posted values (Q)")
        cbxReadMode.Items.Add("Dimension table (D)")
        cbxReadMode.Items.Add("Masterdata table (M)")

        If lParameter.Item("READ_MODE", 0) <> "" Then
            cbxReadMode.Text = lParameter.Item("READ_MODE", 0)
            cbxReadMode.SelectedText = lParameter.Item("READ_MODE", 0)
        End If

        If lParameter.Item("DIMENSION", 0) <> "" Then
            ' Resolves the saved InfoObject into a dimension of the currently named data provider,
            ' so GetDimensions can mark it as selected.
            pDimension = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName).Request.Dimensions(lParameter.Item("DIMENSION", 0))
        End If

        ' The dimension and read-mode controls are enabled only when the item already has a data
        ' provider.
        If lParameter.Item("DATA_PROVIDER", 0) <> "" Then
            Me.GetDimensions()
            cbxDimension.Enabled = True
            cbxReadMode.Enabled = True
        Else
            cbxDimension.Text = ""
            cbxDimension.Enabled = False
            cbxReadMode.Enabled = False
        End If


        If lParameter.Item("PRESENTATION", 0) <> "" Then
            Dim sPresentation As String

            sPresentation = lParameter.Item("PRESENTATION", 0)

            If sPresentation = "KEY" Then
                rbKey.Checked = True
            ElseIf sPresentation = "TEXT" Then
                rbText.Checked = True
            ElseIf sPresentation = "KEY_TEXT" Then
                rbKeyText.Checked = True
            ElseIf sPresentation = "TEXT_KEY" Then
                rbTextKey.Checked = True
            End If
        End If

        ' Falls back to 20 displayed values when none has been stored.
        If lParameter.Item("MAX_DISPLAY_VALUE", 0) <> "" Then
            nupDisplayValues.Value = CInt(lParameter.Item("MAX_DISPLAY_VALUE", 0))
        Else
            nupDisplayValues.Value = 20
        End If

        If lParameter.Item("TEXTTYPE", 0) <> "" Then
            Dim sTextType As String

            sTextType = lParameter.Item("TEXTTYPE", 0)

            If sTextType = "DEFAULT" Then
                rbDefault.Checked = True
            ElseIf sTextType = "LONG" Then
                rbLong.Checked = True
            ElseIf sTextType = "MIDDLE" Then
                rbMiddle.Checked = True
            ElseIf sTextType = "SHORT" Then
                rbShort.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the frontend first. If no server state exists, the form hides and the application
    ''' switches to analysis mode before the provider's dimensions are read.
    ''' </summary>
    Protected Sub GetDimensions()
        pItem.Application.FrontendUpdate(False, False)

        If Not pItem.Application.ServerStateExists Then
            Me.Hide()
            pItem.Application.SwitchModeToAnalysisMode()
        End If

        Dim lDimension As api.BExDimension
        Dim lId As Integer
        cbxDimension.Items.Clear()
        Dim myDataProvider As api.BExDataProvider
        myDataProvider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)

        ' A request with no dimensions hides the dimension controls and shows a message that
        ' dimensions are fetched once the variables are filled.
        If myDataProvider.Request.Dimensions.Count = 0 Then
            Me.SetVisibility(False)
            lblVariables.Visible = True
            lblVariables.Text = BExAddInTexts.ThereAreVariablesPleaseChangeVariableValues
            lblVariables.Text = lblVariables.Text + BExAddInTexts.DimensionsWillBeFetchedOnceTheVariablesAreFilled
        Else
            Me.SetVisibility(True)
            lblVariables.Visible = False
            lblVariables.Text = ""
            For Each lDimension In myDataProvider.Request.Dimensions
                ' With technical names on, the InfoObject is added in brackets. For example, text
                ' "Region" with InfoObject "R1" is shown as "Region [R1]".
                If pTechnicalNames Then
                    lId = cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text + " [" + lDimension.InfoObject + "]"))
                Else
                    lId = cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text))
                End If

                ' Preselects the entry whose InfoObject matches the saved dimension. If several
                ' match, the last one wins.
                If Not pDimension Is Nothing Then
                    If lDimension.InfoObject = pDimension.InfoObject Then
                        cbxDimension.SelectedIndex = lId
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs when the chosen data provider changes. A non-empty name clears the dimension text and
    ''' reloads the list, while an empty name clears and disables the dimension and read-mode
    ''' controls.
    ''' </summary>
    Protected Sub ChangeDataProvider() Handles pDataProviderDisplay.DataProviderChanged
        ' In Visual Basic a Nothing string compares equal to "", so a Nothing name takes the Else
        ' branch.
        If Not (pDataProviderDisplay.DataProviderName Is Nothing) And pDataProviderDisplay.DataProviderName <> "" Then
            cbxDimension.Enabled = True

            cbxDimension.Text = ""
            GetDimensions()
            cbxReadMode.Enabled = True 'for SP9
        Else
            cbxDimension.Enabled = False

            cbxDimension.Items.Clear()
            cbxDimension.Text = ""
            cbxReadMode.Enabled = False 'for SP9
        End If
    End Sub

    ''' <summary>
    ''' Sets the localized captions, removes the context menu and target data provider tabs from the
    ''' tab control, ties the range display to the item's sheet and workbook, and restores the tab
    ''' selected last time.
    ''' </summary>
    Private Sub Init()
        ' The form icon comes from the resources tied to the BExItemMessageListProperties type.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))

        TabControl1.TabPages.Remove(tabContextMenu)
        TabControl1.TabPages.Remove(tabTargetDP)

        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lblItemName.Text = BExAddInTexts.CheckboxGroupName
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOkay.Text = BExAddInTexts.Ok

        Me.tabGeneral.Text = BExAddInTexts.General

        Me.tabContextMenu.Text = BExAddInTexts.ContextMenu

        Me.Text = BExAddInTexts.CheckboxGroupProperties
        Me.tabDimension.Text = BExAddInTexts.Dimensions
        Me.tabGeneral.Text = BExAddInTexts.General
        Me.cbxAutoFit.Text = BExAddInTexts.AutoFit
        Me.rbDefault.Text = BExAddInTexts.[Default]
        Me.rbKey.Text = BExAddInTexts.Key
        Me.rbText.Text = BExAddInTexts.Text
        Me.rbKeyText.Text = BExAddInTexts.KeyAndText
        Me.rbTextKey.Text = BExAddInTexts.TextAndKey
        Me.rbLong.Text = BExAddInTexts.LongText
        Me.rbShort.Text = BExAddInTexts.ShortText
        Me.rbMiddle.Text = BExAddInTexts.MiddleText
        TabControl1.TabPages.Remove(tabTargetDP)
        TabControl1.TabPages.Remove(tabContextMenu)
        Me.gbxPresentation.Text = BExAddInTexts.Display
        Me.gbxTextType.Text = BExAddInTexts.TextType
        Me.lblReadMode.Text = BExAddInTexts.ReadMode
        Me.tabTargetDP.Text = BExAddInTexts.TargetDataProvider

        cbxDisplayStyle.Text = BExAddInTexts.DisplayDimensionsHorizontally
        lblMaxDisplayValue.Text = BExAddInTexts.MaximumNumberOfDisplayedValues

        SetToolTips()
        cmdTechnicalNames.ImageList = common.BExSharedImageList.SmallImageList
        cmdTechnicalNames.ImageIndex = common.BExSharedImageList.BExImage.XLA_Toggle_Tech

        pRangeDisplay.WorksheetName = pItem.Worksheet.Name
        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        ' Looks for the remembered tab by name among the remaining pages. If no page has that
        ' name, the selection is not changed.
        If psDefaultTabName <> "" Then
            Dim lTab As Windows.Forms.TabPage

            For Each lTab In TabControl1.TabPages
                If psDefaultTabName = lTab.Name Then
                    TabControl1.SelectedTab = lTab
                End If
            Next
        Else
            TabControl1.SelectedTab = TabControl1.TabPages(0)
        End If

        ' Context sensitive Online-Help
        If Communication.CommunicationFactory.Connected = True Then
            ' Online help is set up only while the communication layer reports a connection.
            hlpCheckbox.HelpNamespace = Communication.BExURLServices.GetDocuUrl(Communication.BExURLServices.BExTopic.docu_analysis_edit, "", Nothing)
            hlpCheckbox.SetHelpNavigator(Me, HelpNavigator.Index)
        End If
    End Sub

    Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a left-button release toggles the technical names.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            SetTechnicalNames()
        End If
    End Sub

    ''' <summary>
    ''' Starts as False. SetTechnicalNames toggles it, and GetDimensions and SetToolTips read it.
    ''' </summary>
    Private pTechnicalNames As Boolean

    ''' <summary>
    ''' Flips the flag, remembers the selected dimension and rebuilds the combo from the provider's
    ''' dimensions with or without bracketed InfoObjects.
    ''' </summary>
    Private Sub SetTechnicalNames()
        Dim myDataProvider As api.BExDataProvider
        Dim lDimension As api.BExDimension
        Dim lId As Integer

        Dim oPrevDimension As api.BExDimension = Nothing

        ' The flag is flipped first so that the rebuilt entries and the tooltip both reflect the
        ' new mode.
        pTechnicalNames = Not pTechnicalNames

        If Not (cbxDimension.SelectedItem Is Nothing) Then
            Dim lEntry As ComboBoxEntry = CType(cbxDimension.SelectedItem, ComboBoxEntry)
            oPrevDimension = CType(lEntry.Key, api.BExDimension)
        End If

        ' With no data provider only the flag and the tooltip change.
        If pDataProviderDisplay.DataProviderName <> "" Then
            myDataProvider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)
            cbxDimension.Items.Clear()


            For Each lDimension In myDataProvider.Request.Dimensions
                If pTechnicalNames Then
                    lId = cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text + " [" + lDimension.InfoObject + "]"))
                Else
                    lId = cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text))
                End If

                ' The rebuilt entries are new objects, so the earlier selection is found again by
                ' InfoObject rather than by reference.
                If Not oPrevDimension Is Nothing Then
                    If lDimension.InfoObject = oPrevDimension.InfoObject Then
                        cbxDimension.SelectedIndex = lId
                    End If
                End If
            Next
        End If

        SetToolTips()
    End Sub


    ''' <summary>
    ''' The button's tooltip and accessible name describe what the next click will do, so they read
    ''' "do not display" while technical names are shown.
    ''' </summary>
    Private Sub SetToolTips()

        If pTechnicalNames Then
            Me.ttpCheckBoxProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
        Else
            Me.ttpCheckBoxProperty.SetToolTip(cmdTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
            cmdTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides all the dimension-related fields together. GetDimensions hides them when the
    ''' request has no dimensions.
    ''' </summary>
    Private Sub SetVisibility(ByVal iVisible As Boolean)

        Me.lblDimension.Visible = iVisible
        Me.lblReadMode.Visible = iVisible
        Me.cbxDimension.Visible = iVisible
        Me.cbxReadMode.Visible = iVisible
        Me.gbxPresentation.Visible = iVisible
        Me.gbxTextType.Visible = iVisible
        Me.lblMaxDisplayValue.Visible = iVisible
        Me.nupDisplayValues.Visible = iVisible

    End Sub

    Private Sub txbItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        ' Shows the whole item name as a tooltip, since a long name may not fit in the text box.
        ttpCheckBoxProperty.SetToolTip(txbItemName, txbItemName.Text)
    End Sub

End Class
