' Edits the properties of a radio button group item in a dialog. On load, the item's serialized
' settings are read into a BExParameter, and the controls and the embedded displays are filled
' from it. On OK, the control values are gathered into a new parameter with CMD SET_PROPERTIES and
' passed to the item application's Process. The dimension combo is built from the non-structure
' dimensions of the chosen data provider's request, and it is rebuilt when the data provider
' changes or technical names are toggled. GetDimensions throws Failed when no server state exists,
' and Load and ChangeDataProvider catch it to close the dialog; the shared tab name carries the
' last used tab across instances.
Imports System.Collections.Generic
Imports System.Resources

Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.utils
Imports dramevel.bi.et.common.winforms

Imports dramevel.bi.et.analyzer.api

<CLSCompliant(False)> Public Class BExItemRadioProperties
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

    ''' <summary>
    ''' The edited item: it is the source of the serialized settings and of the Application used for
    ''' data providers, Process and the workbook name.
    ''' </summary>
    Private pItem As BExExcelItem
    ''' <summary>
    ''' The dimension stored in the item's DIMENSION setting, resolved in InitializeSettings;
    ''' GetDimensions preselects the combo entry whose InfoObject matches it.
    ''' </summary>
    Private pDimension As BExDimension
    ''' <summary>
    ''' Shared, so the tab that was selected when OK was last clicked is reselected by Init in the
    ''' next dialog of this class.
    ''' </summary>
    Private Shared psDefaultTabName As String
    ''' <summary>
    ''' Starts False and is flipped by SetTechnicalNames; when True, dimension entries read "Text
    ''' [InfoObject]" instead of just the text.
    ''' </summary>
    Private pTechnicalNames As Boolean

#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' The context menu display is built here because it needs pItem, and it must exist before
    ''' InitializeSettings calls its SetSettings.
    ''' </summary>
    Private Sub BExItemRadioProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pContextMenuDisplay = New BExContextMenuDisplay(pItem)
        Me.tabContextMenu.Controls.Add(Me.pContextMenuDisplay)
        'pContextMenuDisplay
        Me.pContextMenuDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pContextMenuDisplay.Name = "pContextMenuDisplay"
        Me.pContextMenuDisplay.Size = New System.Drawing.Size(336, 192)
        Me.pContextMenuDisplay.TabIndex = 0
        Try
            Me.InitializeSettings(Me.pItem)
            Init()
        Catch ex As BExItemRadioProperties.Failed
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the parameter from the controls; the embedded displays add their own keys to the same
    ''' lPara before the command is set.
    ''' </summary>
    Private Sub ClickOkay(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOkay.Click
        Dim lPara As api.BExParameter
        Dim lDimension As BExDimension
        Dim lAutoFit, lDisplayStyle As String

        lPara = New api.BExParameter

        utlTargetDataProviderDisplay.ApplySettings(lPara)

        lPara.Add("ITEM_NAME", , Me.txbItemName.Text)
        lPara.Add("READ_MODE", , Me.cbxReadMode.Text)

        ' With nothing selected in the combo, no DIMENSION key is written at all.
        If Not (Me.cbxDimension.SelectedItem Is Nothing) Then
            lDimension = CType(CType(cbxDimension.SelectedItem, ComboBoxEntry).Key, BExDimension)
            If Not lDimension Is Nothing Then
                lPara.Add("DIMENSION", , lDimension.InfoObject)
            End If
        End If

        ' If none of the four buttons is checked, PRESENTATION is left out; the same holds for
        ' TEXTTYPE below.
        If rbKey.Checked Then
            lPara.Add("PRESENTATION", , "KEY")
        ElseIf rbText.Checked Then
            lPara.Add("PRESENTATION", , "TEXT")
        ElseIf rbKeyText.Checked Then
            lPara.Add("PRESENTATION", , "KEY_TEXT")
        ElseIf rbTextKey.Checked Then
            lPara.Add("PRESENTATION", , "TEXT_KEY")
        End If
        
        ' The decimal value is written as text, e.g. 20 becomes "20", which InitializeSettings
        ' reads back with CInt.
        lPara.Add("MAX_DISPLAY_VALUE", , Me.nupDisplayValues.Value.ToString())


        If rbDefault.Checked Then
            lPara.Add("TEXTTYPE", , "DEFAULT")
        ElseIf rbLong.Checked Then
            lPara.Add("TEXTTYPE", , "LONG")
        ElseIf rbMiddle.Checked Then
            lPara.Add("TEXTTYPE", , "MIDDLE")
        ElseIf rbShort.Checked Then
            lPara.Add("TEXTTYPE", , "SHORT")
        End If

        pContextMenuDisplay.ApplySettings(lPara)
        pDataProviderDisplay.ApplySettings(lPara)
        pRangeDisplay.ApplySettings(lPara)

        lPara.Add("CMD", , "SET_PROPERTIES")
        ' Checked is written as "X" and unchecked as an empty string; InitializeSettings treats
        ' any non-empty value as checked.
        If cbxAutoFit.Checked = True Then
            lAutoFit = "X"
        Else
            lAutoFit = ""
        End If
        lPara.Add("AUTOFIT", , lAutoFit)

        If cbxDisplayStyle.Checked = True Then
            lDisplayStyle = "X"
        Else
            lDisplayStyle = ""
        End If
        lPara.Add("DISPLAY_STYLE", , lDisplayStyle)

        ' The tab name is stored before Process, so it is remembered even when Process throws.
        BExItemRadioProperties.psDefaultTabName = TabControl1.SelectedTab.Name

        ' The dialog is hidden on every path before any error is shown, and since both catches
        ' fall through, DialogResult is set to OK on all of them.
        Try
            Me.pItem.Application.Process(lPara)
            Me.Hide()
        Catch lException As BExApplication.BExConnectionLostException
            Me.Hide()
            BExTools.ShowServerErrorBox(lException)
        Catch lException As Exception
            Me.Hide()
            BExXMessage.RaiseXMessage(lException)
        End Try

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Opens a workbook properties window for the same application without blocking this dialog;
    ''' errors are reported through RaiseXMessage.
    ''' </summary>
    Private Sub cmdInvokeWBProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lBExWBProperties As BExWBProperties

        Try
            lBExWBProperties = New BExWBProperties(Me.pItem.Application)
            lBExWBProperties.Show()
        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)
        End Try

    End Sub
    
    Private Sub cmdTechnicalNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTechnicalNames.Click
        SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Raised by the range display with whether the entered range is valid, so OK is enabled only
    ''' while it is.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        'if user enters a range, make selecting possible
        cmdOkay.Enabled = iCorrect
    End Sub


    ''' <summary>
    ''' Fills the form from a parameter made from the item's serialized state; the data provider
    ''' display must be set before DIMENSION is resolved, because that lookup uses its
    ''' DataProviderName.
    ''' </summary>
    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        Dim lPara As api.BExParameter
        lPara = BExExcelItem.CopyTo(iItem.Serialize)

        Me.pItem = iItem

        pContextMenuDisplay.SetSettings(iItem, lPara)
        pDataProviderDisplay.SetSettings(iItem, lPara)
        pRangeDisplay.SetSettings(iItem, lPara)
        utlTargetDataProviderDisplay.SetSettings(iItem, lPara)
        Me.txbItemName.Text = lPara.Item("ITEM_NAME")
        ' Any non-empty stored value checks the box, matching the "X" written in ClickOkay.
        If lPara.Item("AUTOFIT") = "" Then
            Me.cbxAutoFit.Checked = False
        Else
            Me.cbxAutoFit.Checked = True
        End If
        If lPara.Item("DISPLAY_STYLE") = "" Then
            Me.cbxDisplayStyle.Checked = False
        Else
            Me.cbxDisplayStyle.Checked = True
        End If
        'fill items for read mode
        cbxReadMode.Items.Add("Posted values (Q)")
        cbxReadMode.Items.Add("Dimension table (D)")
        cbxReadMode.Items.Add("Masterdata table (M)")
        ' The stored text is put into the combo directly and is not matched against the three
        ' entries added above.
        If lPara.Item("READ_MODE") <> "" Then
            Me.cbxReadMode.Text = lPara.Item("READ_MODE")
            Me.cbxReadMode.SelectedText = lPara.Item("READ_MODE")
        End If

        If lPara.Item("DIMENSION") <> "" Then
            ' The stored InfoObject name is looked up among the dimensions of the data provider
            ' now shown in pDataProviderDisplay.
            pDimension = pItem.Application.DataProviders.Item(pDataProviderDisplay.DataProviderName).Request.Dimensions(lPara.Item("DIMENSION"))
        End If

        ' An empty setting falls back to 20 displayed values.
        If lPara.Item("MAX_DISPLAY_VALUE") <> "" Then
            Me.nupDisplayValues.Value = CInt(lPara.Item("MAX_DISPLAY_VALUE"))
        Else
            Me.nupDisplayValues.Value = CDec(20)
        End If

        ' Without a stored data provider there is nothing to list, so both the dimension and read
        ' mode combos are disabled.
        If lPara.Item("DATA_PROVIDER") <> "" Then
            Me.GetDimensions()
            Me.cbxDimension.Enabled = True
            Me.cbxReadMode.Enabled = True
        Else
            Me.cbxDimension.Text = ""
            Me.cbxDimension.Enabled = False
            Me.cbxReadMode.Enabled = False
        End If
        If lPara.Item("PRESENTATION") <> "" Then
            ' An unknown stored value matches no case and leaves the buttons as the designer set
            ' them.
            Select Case lPara.Item("PRESENTATION")
                Case "KEY"
                    rbKey.Checked = True
                Case "TEXT"
                    rbText.Checked = True
                Case "KEY_TEXT"
                    rbKeyText.Checked = True
                Case "TEXT_KEY"
                    rbTextKey.Checked = True
            End Select
        End If
        If lPara.Item("TEXTTYPE") <> "" Then
            Select Case lPara.Item("TEXTTYPE")
                Case "DEFAULT"
                    rbDefault.Checked = True
                Case "LONG"
                    rbLong.Checked = True
                Case "MIDDLE"
                    rbMiddle.Checked = True
                Case "SHORT"
                    rbShort.Checked = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the frontend, checks the server state and then lists the provider's non-structure
    ''' dimensions, preselecting pDimension.
    ''' </summary>
    Protected Sub GetDimensions()
        Dim lDimension As BExDimension
        Dim lDataProvider As BExDataProvider

        Me.pItem.Application.FrontendUpdate(False, False)

        ' Without server state the dialog is hidden, the application switches to analysis mode,
        ' and Failed tells the caller to close the form.
        If Not Me.pItem.Application.ServerStateExists Then
            Me.Hide()
            Me.pItem.Application.SwitchModeToAnalysisMode()
            Throw New BExItemRadioProperties.Failed
        End If

        Me.cbxDimension.Items.Clear()
        lDataProvider = Me.pItem.Application.DataProviders.Item(pDataProviderDisplay.DataProviderName)

        ' An empty dimension list is taken to mean variables are still unfilled, so the dimension
        ' controls are hidden and a message explains why.
        If lDataProvider.Request.Dimensions.Count = 0 Then
            Me.SetVisibility(False)
            lblVariables.Visible = True
            lblVariables.Text = BExAddInTexts.ThereAreVariablesPleaseChangeVariableValues
            lblVariables.Text = lblVariables.Text + BExAddInTexts.DimensionsWillBeFetchedOnceTheVariablesAreFilled
        Else
            Me.SetVisibility(True)
            lblVariables.Visible = False
            lblVariables.Text = ""
            For Each lDimension In lDataProvider.Request.Dimensions
                ' Items.Add returns the new index; e.g. for dimensions A (structure), B and C,
                ' where C matches pDimension, B gets 0 and C gets 1, so SelectedIndex becomes 1.
                If Not lDimension.IsStructure Then
                    Dim lSelected As Integer
                    If pTechnicalNames Then
                        lSelected = Me.cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text + " [" + lDimension.InfoObject + "]"))
                    Else
                        lSelected = Me.cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text))
                    End If
                    If Not pDimension Is Nothing Then
                        If lDimension.InfoObject = pDimension.InfoObject Then
                            Me.cbxDimension.SelectedIndex = lSelected
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' A non-empty provider name refills the dimension list; otherwise the list is emptied and both
    ''' combos are disabled.
    ''' </summary>
    Protected Sub ChangeDataProvider() Handles pDataProviderDisplay.DataProviderChanged
        If Not pDataProviderDisplay.DataProviderName Is Nothing And Not pDataProviderDisplay.DataProviderName = "" Then
            Me.cbxDimension.Enabled = True
            ' The old text is cleared first; a selection comes back only if the new list contains
            ' pDimension's InfoObject.
            Me.cbxDimension.Text = ""
            Try
                Me.GetDimensions()
            Catch ex As BExItemRadioProperties.Failed
                ' Closing here follows GetDimensions having already hidden the form and switched
                ' mode.
                Me.Close()
                Exit Sub
            End Try
            Me.cbxReadMode.Enabled = True
        Else
            Me.cbxDimension.Enabled = False
            Me.cbxDimension.Items.Clear()
            Me.cbxDimension.Text = ""
            Me.cbxReadMode.Enabled = False
        End If
    End Sub
    Private Sub Init()
        ' The icon is taken from the resources associated with BExItemMessageListProperties.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))

        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)

        cmdTechnicalNames.ImageList = BExSharedImageList.SmallImageList
        cmdTechnicalNames.ImageIndex = BExSharedImageList.BExImage.XLA_Toggle_Tech
        Me.lblItemName.Text = BExAddInTexts.RadioButtonGroupName
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOkay.Text = BExAddInTexts.Ok
        Me.tabGeneral.Text = BExAddInTexts.General
        Me.tabContextMenu.Text = BExAddInTexts.ContextMenu
        Me.Text = BExAddInTexts.RadioButtonGroupProperties
        Me.cbxAutoFit.Text = BExAddInTexts.AutoFit
        Me.rbDefault.Text = BExAddInTexts.Default
        Me.tabDimension.Text = BExAddInTexts.Dimensions
        Me.rbKey.Text = BExAddInTexts.Key
        Me.rbText.Text = BExAddInTexts.Text
        Me.rbKeyText.Text = BExAddInTexts.KeyAndText
        Me.rbTextKey.Text = BExAddInTexts.TextAndKey
        Me.rbLong.Text = BExAddInTexts.LongText
        Me.rbShort.Text = BExAddInTexts.ShortText
        Me.rbMiddle.Text = BExAddInTexts.MiddleText
        Me.gbxPresentation.Text = BExAddInTexts.Display
        Me.gbxTextType.Text = BExAddInTexts.TextType
        Me.lblReadMode.Text = BExAddInTexts.ReadMode
        Me.tabTargetDP.Text = BExAddInTexts.TargetDataProvider
        Me.cbxDisplayStyle.Text = BExAddInTexts.DisplayDimensionsHorizontally

        'Init the RangeDisplay
        pRangeDisplay.WorksheetName = CStr(pItem.Worksheet.Name)
        pRangeDisplay.WorkBookName = CStr(pItem.Application.Workbook.Name)

        Me.lblMaxDisplayValue.Text = BExAddInTexts.MaximumNumberOfDisplayedValues

        ' The context menu tab is removed after Load added the display to it, so it is not shown,
        ' though ClickOkay still calls that display's ApplySettings.
        Me.TabControl1.TabPages.Remove(Me.tabContextMenu)

        SetToolTips()

        Dim lTab As TabPage
        ' The remembered tab is matched by Name; if no page has that name, the selection is left
        ' unchanged.
        If BExItemRadioProperties.psDefaultTabName <> "" Then
            For Each lTab In Me.TabControl1.TabPages
                If BExItemRadioProperties.psDefaultTabName = lTab.Name Then Me.TabControl1.SelectedTab = lTab
            Next
        Else
            Me.TabControl1.SelectedTab = TabControl1.TabPages(0)
        End If
        ' The help link is set only when a connection exists.
        If dramevel.bi.et.Communication.CommunicationFactory.Connected() Then
            Me.hlpRadio.HelpNamespace = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.RradioProperties, "", Nothing)
            Me.hlpRadio.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        End If

    End Sub
    ''' <summary>
    ''' A negative value is flipped, e.g. -5 becomes 5, which raises this event again with 5;
    ''' Convert.ToInt32 throws for values outside the Int32 range, and that is reported through
    ''' RaiseXMessage.
    ''' </summary>
    Private Sub nupDisplayValues_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nupDisplayValues.ValueChanged
        Try
            If nupDisplayValues.Value < 0 Then   'Do not allow negative numbers
                nupDisplayValues.Value = nupDisplayValues.Value * (-1)
            Else
                Dim _test As Integer = Convert.ToInt32(nupDisplayValues.Value)      'Only numeric values are allowed
            End If
        Catch excp As Exception
            BExXMessage.RaiseXMessage(excp)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as the technical names button, but only for the left mouse button.
    ''' </summary>
    Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            SetTechnicalNames()
        End If
    End Sub

    ''' <summary>
    ''' Flips the flag, then rebuilds the entry labels and restores the selection by InfoObject;
    ''' unlike GetDimensions it does not check server state or use pDimension.
    ''' </summary>
    Private Sub SetTechnicalNames()
        Dim lDimension, lSelectedDimension As BExDimension
        Dim lDataProvider As BExDataProvider

        lSelectedDimension = Nothing
        Me.pTechnicalNames = Not Me.pTechnicalNames

        If Not Me.cbxDimension.SelectedItem Is Nothing Then
            ' The selected dimension is captured before Items.Clear, which would drop the
            ' selection.
            lSelectedDimension = CType(CType(cbxDimension.SelectedItem, ComboBoxEntry).Key, BExDimension)
        End If

        If Me.pDataProviderDisplay.DataProviderName <> "" Then
            lDataProvider = Me.pItem.Application.DataProviders.Item(pDataProviderDisplay.DataProviderName)
            Me.cbxDimension.Items.Clear()
            For Each lDimension In lDataProvider.Request.Dimensions
                If Not lDimension.IsStructure Then
                    Dim lSelected As Integer
                    If pTechnicalNames Then
                        lSelected = Me.cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text + " [" + lDimension.InfoObject + "]"))
                    Else
                        lSelected = Me.cbxDimension.Items.Add(New ComboBoxEntry(lDimension, lDimension.Text))
                    End If
                    If Not lSelectedDimension Is Nothing Then
                        If lDimension.InfoObject = lSelectedDimension.InfoObject Then
                            Me.cbxDimension.SelectedIndex = lSelected
                        End If
                    End If
                End If
            Next
        End If

        ' Refreshes the button's tooltip to match the new state of the flag.
        Me.SetToolTips()
    End Sub

    ''' <summary>
    ''' The tooltip describes what the next click will do, not the current state.
    ''' </summary>
    Private Sub SetToolTips()
        If Me.pTechnicalNames Then
            Me.ttpRadioProperty.SetToolTip(Me.cmdTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
        Else
            Me.ttpRadioProperty.SetToolTip(Me.cmdTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every dimension-related control together; GetDimensions hides them while
    ''' variables are unfilled.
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

    Private Sub txbItemName_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        ' The full item name is shown on hover so it can be read even when it is longer than the
        ' box.
        Me.ttpRadioProperty.SetToolTip(Me.txbItemName, Me.txbItemName.Text)
    End Sub

#End Region

#Region "Constructor and Destructor"

    ''' <summary>
    ''' pItem is set before InitializeComponent because Load builds the context menu display from
    ''' it.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()
        pItem = iItem

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the form without an item; pItem stays Nothing.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Inner Classes"

    ''' <summary>
    ''' Pairs a dimension with its display text; the combo shows ToString, and Key returns the
    ''' dimension object.
    ''' </summary>
    Private Class ComboBoxEntry
        Private pKey As Object
        Private pText As String

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        Public ReadOnly Property Key() As Object
            Get
                Return (pKey)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return pText
        End Function
    End Class

#End Region

#Region "Inner Exceptions"
    ''' <summary>
    ''' Raised by GetDimensions to tell Load or ChangeDataProvider to close the dialog.
    ''' </summary>
    Friend Class Failed
        Inherits Exception
        Public Sub New()
        End Sub
    End Class

#End Region

End Class
