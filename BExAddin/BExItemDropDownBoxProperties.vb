' A Windows Forms dialog that edits the settings of a drop-down box item. On load, Init localizes
' the captions, passes the item's worksheet and workbook names to the range display, restores the
' last-used tab and sets up help. InitializeSettings then copies the item's serialized parameters
' into the controls, and GetDimensions fills the dimension list from the selected data provider.
' Changing the data provider refills that list, and the technical-names toggle rebuilds it while
' keeping the current selection. On OK, ClickOkay gathers the control values and the three display
' controls' settings into one BExParameter with CMD SET_PROPERTIES and passes it to the
' application's Process.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

Public Class BExItemDropDownBoxProperties

  ''' <summary>
  ''' Set in the constructor and again in InitializeSettings; supplies the application, worksheet
  ''' and serialized settings used throughout the dialog.
  ''' </summary>
  Private pItem As BExExcelItem
  ''' <summary>
  ''' Shared by all instances, so the next dialog opens on the tab that was selected when OK was
  ''' last pressed; while it is empty, Init selects the first tab.
  ''' </summary>
  Private Shared psDefaultTabName As String
  ''' <summary>
  ''' Pairs a dimension with its display text: the combo box shows the text through ToString, while
  ''' Key returns the dimension for the selected entry.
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
  ''' The dimension saved in the item's settings; GetDimensions compares InfoObject values against
  ''' it to preselect an entry, and it stays Nothing when no dimension was saved.
  ''' </summary>
  Private pDimension As BExDimension
  ''' <summary>
  ''' When True, dimension entries read "Text [InfoObject]" instead of just Text; SetTechnicalNames
  ''' flips it, and GetDimensions and SetToolTips read it.
  ''' </summary>
  Private pTechnicalNames As Boolean

  Friend Sub New(ByVal iItem As BExItemDropDownBox)
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    pItem = iItem
  End Sub

  ''' <summary>
  ''' Captions and the range context are set up first, then the saved values are loaded into the
  ''' controls.
  ''' </summary>
  Private Sub BExItemDropDownBoxProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Init()

    InitializeSettings(pItem)
  End Sub

  Private Sub cbxReadMode_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    ' No tooltip is set while the box is empty.
    If cbxReadMode.Text <> "" Then
      ttpDropDownProperties.SetToolTip(cbxReadMode, cbxReadMode.Text)
    End If
  End Sub

  Private Sub cbxDimension_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    If cbxDimension.Text <> "" Then
      ttpDropDownProperties.SetToolTip(cbxDimension, cbxDimension.Text)
    End If
  End Sub

  ''' <summary>
  ''' A non-empty provider name causes the dimensions to be fetched again and both combo boxes to be
  ''' enabled; otherwise the list is emptied and both are disabled. The dimension text is cleared in
  ''' both cases, so no stale choice remains visible.
  ''' </summary>
  Protected Sub ChangeDataProvider() Handles pDataProviderDisplay.DataProviderChanged

    If Not pDataProviderDisplay.DataProviderName Is Nothing And pDataProviderDisplay.DataProviderName <> "" Then
      cbxDimension.Enabled = True
      cbxDimension.Text = ""
      GetDimensions()
      cbxReadMode.Enabled = True
    Else
      cbxDimension.Enabled = False
      cbxDimension.Items.Clear()
      cbxDimension.Text = ""
      cbxReadMode.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Every value is stored at index 0. DIMENSION is added only when an entry is selected, and
  ''' PRESENTATION or TEXTTYPE is omitted when no radio button in its group is checked.
  ''' </summary>
  Protected Sub ClickOkay(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOkay.Click
    Dim Parameter As New api.BExParameter
    Parameter.Add("ITEM_NAME", 0, tbxItemName.Text)

    Dim Dimension As BExDimension

    If cbxDimension.SelectedItem Is Nothing = False Then
      Dimension = CType(CType(cbxDimension.SelectedItem, ComboBoxEntry).Key, BExDimension)
      If Dimension Is Nothing = False Then
        Parameter.Add("DIMENSION", 0, Dimension.InfoObject)
      End If
    End If

    Parameter.Add("READ_MODE", 0, cbxReadMode.Text)

    If rbKey.Checked = True Then
      Parameter.Add("PRESENTATION", 0, "KEY")
    ElseIf rbText.Checked = True Then
      Parameter.Add("PRESENTATION", 0, "TEXT")
    ElseIf rbKeyText.Checked = True Then
      Parameter.Add("PRESENTATION", 0, "KEY_TEXT")
    ElseIf rbTextKey.Checked = True Then
      Parameter.Add("PRESENTATION", 0, "TEXT_KEY")
    End If


    If rbDefault.Checked = True Then
      Parameter.Add("TEXTTYPE", 0, "DEFAULT")
    ElseIf rbLong.Checked = True Then
      Parameter.Add("TEXTTYPE", 0, "LONG")
    ElseIf rbMiddle.Checked = True Then
      Parameter.Add("TEXTTYPE", 0, "MIDDLE")
    ElseIf rbShort.Checked = True Then
      Parameter.Add("TEXTTYPE", 0, "SHORT")

    End If

    Dim DisplayLabelValue As String
    ' Writes "X" for checked and an empty string for unchecked; InitializeSettings treats any
    ' non-empty value as checked.
    If cbxDisplayLabel.Checked = True Then
      DisplayLabelValue = "X"
    Else
      DisplayLabelValue = ""
    End If
    Parameter.Add("DISPLAY_LABEL", 0, DisplayLabelValue)

    ' Each display control adds its own keys to the same parameter set before the command key is
    ' appended.
    pDataProviderDisplay.ApplySettings(Parameter)
    pRangeDisplay.ApplySettings(Parameter)
    pTargetDataProviderDisplay.ApplySettings(Parameter)

    Parameter.Add("CMD", 0, "SET_PROPERTIES")

    ' The tab is saved before Process runs, so it is remembered even if applying the settings
    ' fails.
    psDefaultTabName = TabControl1.SelectedTab.Name
    Try
      pItem.Application.Process(Parameter)
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Catch xLostConnection As BExApplication.BExConnectionLostException
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      BExTools.ShowServerErrorBox(xLostConnection)
    Catch xex As Exception
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      BExXMessage.RaiseXMessage(xex)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the workbook properties window without blocking this dialog and reports any error
  ''' instead of rethrowing it.
  ''' </summary>
  Private Sub cmdInvokeWBProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Dim llWBProps As New BExWBProperties(pItem.Application)
      llWBProps.Show()
    Catch ex As Exception
      BExXMessage.RaiseXMessage(ex)
    End Try
  End Sub

  Private Sub cmdTechnicalNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTechnicalNames.Click

    SetTechnicalNames()
  End Sub

  ''' <summary>
  ''' The range display reports whether the entered range is acceptable, and OK is enabled only
  ''' while it is.
  ''' </summary>
  Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered

    cmdOkay.Enabled = iCorrect
  End Sub

  Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)

    ' Works on a copy of the item's serialized settings.
    Dim Settings As api.BExParameter = BExExcelItem.CopyTo(iItem.Serialize)

    pItem = iItem


    pDataProviderDisplay.SetSettings(iItem, Settings)
    pRangeDisplay.SetSettings(iItem, Settings)
    pTargetDataProviderDisplay.SetSettings(iItem, Settings)

    tbxItemName.Text = Settings.Item("ITEM_NAME", 0)

    ' READ_MODE is stored as this combo box's text, because ClickOkay writes cbxReadMode.Text.
    cbxReadMode.Items.Add("Posted values (Q)")
    cbxReadMode.Items.Add("Dimension table (D)")
    cbxReadMode.Items.Add("Masterdata table (M)")


    If Settings.Item("READ_MODE", 0) <> "" Then
      cbxReadMode.Text = Settings.Item("READ_MODE", 0)
      cbxReadMode.SelectedText = Settings.Item("READ_MODE", 0)
    End If
    If Settings.Item("DISPLAY_LABEL", 0) = "" Then
      cbxDisplayLabel.Checked = False
    Else
      cbxDisplayLabel.Checked = True
    End If

    ' Looks up the saved dimension in the provider that SetSettings just placed in the data
    ' provider display. This must run before GetDimensions so that the list can preselect the
    ' dimension.
    If (Settings.Item("DIMENSION", 0) Is Nothing = False AndAlso Settings.Item("DIMENSION", 0) <> "") Then
      pDimension = (pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)).Request.Dimensions.Item(Settings.Item("DIMENSION", 0))
    End If

    ' Whether a provider is saved decides if the dimension and read-mode boxes can be used,
    ' matching what ChangeDataProvider does.
    If Settings.Item("DATA_PROVIDER", 0) <> "" Then

      GetDimensions()
      cbxDimension.Enabled = True
      cbxReadMode.Enabled = True
    Else
      cbxDimension.Text = ""
      cbxDimension.Enabled = False
      cbxReadMode.Enabled = False
    End If

    ' An empty or unrecognized value leaves the radio buttons as the designer set them.
    If Settings.Item("PRESENTATION", 0) <> "" Then
      Select Case Settings.Item("PRESENTATION", 0)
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

    If Settings.Item("TEXTTYPE", 0) <> "" Then
      Select Case Settings.Item("TEXTTYPE", 0)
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
  ''' Refreshes the front end first. If no server state exists afterwards, the dialog hides and the
  ''' application switches to analysis mode before dimensions are read.
  ''' </summary>
  Protected Sub GetDimensions()
    pItem.Application.FrontendUpdate(False, False)
    If pItem.Application.ServerStateExists = False Then
      Me.Hide()
      pItem.Application.SwitchModeToAnalysisMode()
    End If

    cbxDimension.Items.Clear()

    Dim SelectedDataProvider As BExDataProvider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)
    Dim DimensionEntry As BExDimension
    Dim IndexDimension As Integer

    ' A provider without dimensions hides the dimension controls and shows a message asking for
    ' variable values instead.
    If SelectedDataProvider.Request.Dimensions.Count = 0 Then

      SetVisibility(False)
      lblVariables.Visible = True

      lblVariables.Text = BExAddInTexts.ThereAreVariablesPleaseChangeVariableValues
      lblVariables.Text = lblVariables.Text & BExAddInTexts.DimensionsWillBeFetchedOnceTheVariablesAreFilled

    Else
      SetVisibility(True)
      lblVariables.Visible = False
      lblVariables.Text = ""

      ' For example, with technical names on, a dimension with Text "Customer" and InfoObject
      ' "0CUSTOMER" appears as "Customer [0CUSTOMER]"; the entry whose InfoObject matches
      ' pDimension becomes selected.
      For Each DimensionEntry In SelectedDataProvider.Request.Dimensions

        If pTechnicalNames Then
          IndexDimension = cbxDimension.Items.Add(New ComboBoxEntry(DimensionEntry, DimensionEntry.Text & " [" & DimensionEntry.InfoObject & "]"))
        Else
          IndexDimension = cbxDimension.Items.Add(New ComboBoxEntry(DimensionEntry, DimensionEntry.Text))
        End If
        If (pDimension Is Nothing = False) AndAlso DimensionEntry.InfoObject = pDimension.InfoObject Then
          cbxDimension.SelectedIndex = IndexDimension
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' Help is attached only while a connection exists, since the help location comes from the URL
  ''' services.
  ''' </summary>
  Private Sub Init()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemDropDownBoxProperties))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

    lblItemName.Text = BExAddInTexts.DropdownBoxName
    cmdCancel.Text = BExAddInTexts.Cancel
    cmdOkay.Text = BExAddInTexts.Ok
    Me.Text = BExAddInTexts.DropdownBoxProperties
    rbDefault.Text = BExAddInTexts.Default
    rbKey.Text = BExAddInTexts.Key
    rbText.Text = BExAddInTexts.Text
    rbKeyText.Text = BExAddInTexts.KeyAndText
    rbTextKey.Text = BExAddInTexts.TextAndKey
    rbLong.Text = BExAddInTexts.LongText
    rbShort.Text = BExAddInTexts.ShortText
    rbMiddle.Text = BExAddInTexts.MiddleText
    gbxPresentation.Text = BExAddInTexts.Display
    gbxTextType.Text = BExAddInTexts.TextType
    tabDimension.Text = BExAddInTexts.Dimensions
    cbxDisplayLabel.Text = BExAddInTexts.DisplayLabel
    lblReadMode.Text = BExAddInTexts.ReadMode

    cmdTechnicalNames.ImageList = BExSharedImageList.SmallImageList
    cmdTechnicalNames.ImageIndex = 419

    SetToolTips()

    pRangeDisplay.WorksheetName = pItem.Worksheet.Name
    pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

    ' If no page name matches the saved name, the current tab selection stays unchanged.
    If psDefaultTabName <> "" Then

      Dim tabpage As TabPage
      For Each tabpage In TabControl1.TabPages
        If psDefaultTabName = tabpage.Name Then
          TabControl1.SelectedTab = tabpage
        End If
      Next tabpage
    Else
      TabControl1.SelectedTab = TabControl1.TabPages(0)
    End If

    If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
      hlpDropDown.HelpNamespace = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.DialogBoxDisplayOfDropDownBox, "", Nothing)
      hlpDropDown.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
    End If
  End Sub

  Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    ' A left-button release toggles technical names, like a click on the button.
    If e.Button = MouseButtons.Left Then

      SetTechnicalNames()

    End If
  End Sub

  ''' <summary>
  ''' Flips the flag, then rebuilds the list from the current provider and reselects the previous
  ''' entry by InfoObject rather than by index, because every entry is a new object. The list and
  ''' tooltip are refreshed only when a provider name is set.
  ''' </summary>
  Private Sub SetTechnicalNames()
    pTechnicalNames = Not pTechnicalNames
    Dim Provider As BExDataProvider
    Dim DimensionEntry As BExDimension
    Dim Index As Integer
    Dim Dimension As BExDimension = Nothing
    If cbxDimension.SelectedItem Is Nothing = False Then
      Dimension = CType(CType(cbxDimension.SelectedItem, ComboBoxEntry).Key, BExDimension)
    End If

    If pDataProviderDisplay.DataProviderName <> "" Then

      Provider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)
      cbxDimension.Items.Clear()

      For Each DimensionEntry In Provider.Request.Dimensions
        If pTechnicalNames Then
          Index = cbxDimension.Items.Add(New ComboBoxEntry(DimensionEntry, DimensionEntry.Text & " [" & DimensionEntry.InfoObject & "]"))
        Else
          Index = cbxDimension.Items.Add(New ComboBoxEntry(DimensionEntry, DimensionEntry.Text))
        End If
        If (Dimension Is Nothing = False) AndAlso DimensionEntry.InfoObject = Dimension.InfoObject Then
          cbxDimension.SelectedIndex = Index
        End If
      Next
      SetToolTips()
    End If


  End Sub

  ''' <summary>
  ''' The tooltip names the action the button will take next, so it shows the opposite of the
  ''' current mode.
  ''' </summary>
  Private Sub SetToolTips()
    If pTechnicalNames Then
      ttpDropDownProperties.SetToolTip(cmdTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
    Else
      ttpDropDownProperties.SetToolTip(cmdTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
    End If
  End Sub


  ''' <summary>
  ''' Shows or hides all dimension-related controls together; the item name, range and data provider
  ''' controls are not affected.
  ''' </summary>
  Private Sub SetVisibility(ByVal iVisible As Boolean)
    lblDimension.Visible = iVisible
    lblReadMode.Visible = iVisible
    cbxDimension.Visible = iVisible
    cbxReadMode.Visible = iVisible
    gbxPresentation.Visible = iVisible
    gbxTextType.Visible = iVisible
  End Sub


  Private Sub tbxItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxItemName.MouseHover

    ' Sets the tooltip even when the name is empty.
    ttpDropDownProperties.SetToolTip(tbxItemName, tbxItemName.Text)
  End Sub


End Class
