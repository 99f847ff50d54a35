' Shows and edits the properties of one analysis grid item. On Load, InitializeSettings fills the
' checkboxes, the name box and the embedded display controls from the item's serialized
' properties, and then Init sets captions, removes three tabs and reselects the tab remembered
' from the last submit. Submit reverses this. It gathers the same keys into a BExParameter, with
' each checkbox written as "X" or an empty string, lets each display control add its own keys,
' tags the set with CMD=SET_PROPERTIES and hands it to the item's application to process. The
' shared tab name is the only state kept across dialog instances.
Option Explicit On

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSR_XLS_RFC

Public Class BExItemGridProperties

    ''' <summary>
    ''' InitializeSettings and Init read pItem, so this constructor is the one that prepares a
    ''' usable dialog; a missing item is reported through BExXMessage.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)

        MyBase.New()

        Me.pItem = iItem

        If Me.pItem Is Nothing Then

            BExXMessage.RaiseXMessage(New Exception("Missing Item"))

        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Builds the form without an item, leaving pItem as Nothing.
    ''' </summary>
    Friend Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The item whose properties are read on load and sent back on submit; it also supplies
    ''' ExcelName, the worksheet and the application.
    ''' </summary>
    Private pItem As dramevel.bi.et.analyzer.addin.BExItemGrid

    Private Sub BExItemGridProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Values are loaded into the controls first; Init then sets captions, removes tabs and
        ' chooses the selected tab.
        Me.InitializeSettings()

        Me.Init()


    End Sub

    Protected Sub ClickOkay(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs) Handles cmdOkay.Click

        Me.Submit(False)

    End Sub

    ''' <summary>
    ''' Builds the full property set and sends it to the item's application; when iSwitchToRuntime
    ''' is True, runtime mode is toggled after the dialog hides.
    ''' </summary>
    Public Sub Submit(ByVal iSwitchToRuntime As Boolean)

        Dim lParameter As BExParameter
        Dim lReturnProperties As BExParameter
        Dim lValue As String

        lParameter = New BExParameter

        lParameter.Add("ITEM_NAME", 0, Me.tbxItemName.Text)
        lParameter.Add("EXCEL_NAME", 0, Me.pItem.ExcelName)

        ' Each flag is sent as "X" when checked and "" when not, which matches InitializeSettings,
        ' where any non-empty value counts as checked.
        If Me.cbxFormat.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("FORMAT", 0, lValue)

        If Me.cbxFormula.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("FORMULA", 0, lValue)

        If Me.cbxDisplaySortIcons.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("SORT_ICONS", 0, lValue)

        If Me.cbxDisplayHierarchyIcons.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("HIERARCHY_ICONS", 0, lValue)

        If Me.cbxNavigation.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("NAVIGATION", 0, lValue)

        If Me.cbxCellProtection.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("PROTECTION", 0, lValue)

        If Me.cbxAutoFit.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("AUTOFIT", 0, lValue)

        If Me.cbxAdjustPrintarea.Checked Then
            lValue = "X"
        Else
            lValue = ""
        End If

        lParameter.Add("ADJUST_PRINT_AREA", 0, lValue)

        ' Each display control adds its own keys to the same parameter set, including the controls
        ' whose tabs Init removed.
        Me.utlTargetDataProviderDisplay.ApplySettings(lParameter)

        Me.utlContextMenuDisplay.ApplySettings(lParameter)

        Me.utlAssociatedChartsDisplay.ApplySettings(lParameter)

        Me.utlDataProviderDisplay.ApplySettings(lParameter)

        Me.utlRangeDisplay.ApplySettings(lParameter)

        Me.utlCustomContextMenuDisplay.ApplySettings(lParameter)

        Me.utlClippingDisplay.ApplySettings(lParameter)

        ' The command key tells Process which action to apply to the collected properties.
        lParameter.Add("CMD", 0, "SET_PROPERTIES")

        ' Saved in the shared field so that the next dialog Init opens starts on this same tab.
        psDefaultTabName = Me.TabControl1.SelectedTab.Name

        Try
            Me.pItem.Application.Process(lParameter)
        Catch lException As BExApplication.BExConnectionLostException
            ' A lost connection is stored in Tag for the caller to inspect, and no message is
            ' raised; the Finally block still hides the dialog.
            Me.Tag = lException
            Return
        Catch lException As Exception
            dramevel.bi.et.analyzer.addin.BExXMessage.RaiseXMessage(lException)
        Finally

            ' This block runs on success, after an error message, and on a lost connection, so
            ' DialogResult is OK in every case.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Hide()

            If iSwitchToRuntime Then
                BExMenu.ToggleRuntimeMode()
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Opens the workbook properties form for the item's application without blocking this dialog;
    ''' any error is passed to BExXMessage.
    ''' </summary>
    Private Sub cmdInvokeWBProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim lForm As New BExWBProperties(Me.pItem.Application)

            lForm.Show()
        Catch lException As Exception
            dramevel.bi.et.analyzer.addin.BExXMessage.RaiseXMessage(lException)
        End Try

    End Sub

    ''' <summary>
    ''' The range control reports whether the entered range is valid, and OK stays disabled while it
    ''' is not.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles utlRangeDisplay.RangeEntered

        Me.cmdOkay.Enabled = iCorrect

    End Sub

    Protected Sub InitializeSettings()

        Dim lProperties As BExParameter
        Dim lValue As String

        ' All values shown in the dialog come from the item's serialized properties as passed
        ' through BExExcelItem.CopyTo.
        lProperties = BExExcelItem.CopyTo(pItem.Serialize)

        Me.utlTargetDataProviderDisplay.SetSettings(pItem, lProperties)

        Me.utlDataProviderDisplay.SetSettings(pItem, lProperties)

        Me.utlContextMenuDisplay.SetSettings(pItem, lProperties)

        Me.utlAssociatedChartsDisplay.SetSettings(pItem, lProperties)

        Me.utlCustomContextMenuDisplay.SetSettings(pItem, lProperties)

        Me.utlRangeDisplay.SetSettings(pItem, lProperties)

        Me.utlClippingDisplay.SetSettings(pItem, lProperties)

        ' Any non-empty value checks the box: "X" gives Checked = True and "" gives False.
        lValue = lProperties.Item("FORMAT", 0)

        If lValue = "" Then
            Me.cbxFormat.Checked = False
        Else
            Me.cbxFormat.Checked = True
        End If

        lValue = lProperties.Item("FORMULA", 0)

        If lValue = "" Then
            Me.cbxFormula.Checked = False
        Else
            Me.cbxFormula.Checked = True
        End If


        lValue = lProperties.Item("HIERARCHY_ICONS", 0)

        If lValue = "" Then
            Me.cbxDisplayHierarchyIcons.Checked = False
        Else
            Me.cbxDisplayHierarchyIcons.Checked = True
        End If

        lValue = lProperties.Item("SORT_ICONS", 0)

        If lValue = "" Then
            Me.cbxDisplaySortIcons.Checked = False
        Else
            Me.cbxDisplaySortIcons.Checked = True
        End If

        lValue = lProperties.Item("NAVIGATION", 0)

        If lValue = "" Then
            Me.cbxNavigation.Checked = False
        Else
            Me.cbxNavigation.Checked = True
        End If

        lValue = lProperties.Item("AUTOFIT", 0)

        If lValue = "" Then
            Me.cbxAutoFit.Checked = False
        Else
            Me.cbxAutoFit.Checked = True
        End If

        lValue = lProperties.Item("PROTECTION", 0)

        If lValue = "" Then
            Me.cbxCellProtection.Checked = False
        Else
            Me.cbxCellProtection.Checked = True
        End If

        lValue = lProperties.Item("ADJUST_PRINT_AREA", 0)

        If lValue = "" Then
            Me.cbxAdjustPrintarea.Checked = False
        Else
            Me.cbxAdjustPrintarea.Checked = True
        End If

        ' The name is restored last; Submit sends it back as ITEM_NAME.
        Me.tbxItemName.Text = lProperties.Item("ITEM_NAME", 0)


    End Sub

    ''' <summary>
    ''' Shared by every instance of this dialog and empty until the first Submit, so a first opening
    ''' stays on the General tab.
    ''' </summary>
    Shared psDefaultTabName As String

    Private Sub Init()

        Dim lTabPage As System.Windows.Forms.TabPage
        Dim lReturn As BICS_PROV_T_MESSAGE
        Dim lReturnMessage As String

        '#1051256
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemGridProperties))
        ' The form icon is loaded from this class's own resources.
        Me.Icon = resources.GetObject("$this.Icon")
        '#1051256

        Me.tabContextMenu.Hide()
        Me.tabCustomContextMenu.Hide()
        ' These three tabs are taken out of the control, but their display controls still exchange
        ' settings in InitializeSettings and Submit.
        Me.TabControl1.TabPages.Remove(tabContextMenu)
        Me.TabControl1.TabPages.Remove(tabCustomContextMenu)
        Me.TabControl1.TabPages.Remove(tabTargetDP)

        Me.lblItemName.Text = BExAddInTexts.AnalysisGridName
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOkay.Text = BExAddInTexts.Ok

        Me.tabContextMenu.Text = BExAddInTexts.ContextMenu
        Me.grpBehaviour.Text = BExAddInTexts.Behaviour
        Me.tabTargetDP.Text = BExAddInTexts.TargetDataProvider
        Me.tabCharts.Text = BExAddInTexts.AssociatedCharts
        Me.tabGeneral.Text = BExAddInTexts.General
        Me.tabClipping.Text = BExAddInTexts.Clipping
        Me.cbxCellProtection.Text = BExAddInTexts.EnableCellProtection
        Me.cbxFormat.Text = BExAddInTexts.ApplyFormatting
        Me.cbxNavigation.Text = BExAddInTexts.AllowNavigation
        Me.cbxAutoFit.Text = BExAddInTexts.AutoFit
        Me.cbxAdjustPrintarea.Text = BExAddInTexts.AdjustPrintarea
        ' General is the default; a remembered tab name found below replaces it.
        Me.TabControl1.SelectedTab = tabGeneral
        Me.cbxFormula.Text = BExAddInTexts.Formula
        Me.cbxDisplayHierarchyIcons.Text = BExAddInTexts.DisplayHierarchyIcons
        Me.cbxDisplaySortIcons.Text = BExAddInTexts.DisplaySortIcons
        Me.Text = BExAddInTexts.AnalysisGridProperties
        Me.cmdConvertToFormula.Text = BExAddInTexts.ConvertToFormula

        Me.utlRangeDisplay.WorksheetName = pItem.Worksheet.Name
        Me.utlRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        ' If the remembered name matches no remaining tab, for example a removed one, General
        ' stays selected.
        If psDefaultTabName <> "" Then
            For Each lTabPage In Me.TabControl1.TabPages
                If psDefaultTabName = lTabPage.Name Then Me.TabControl1.SelectedTab = lTabPage
            Next

        End If

        ' The help link is only set up while connected; the message and return values from
        ' GetDocuUrl are not examined here.
        If CommunicationFactory.Connected Then

            Me.hlpGrid.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.AnalysisGridProperties, lReturnMessage, lReturn)
            Me.hlpGrid.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)

        End If

    End Sub


    ''' <summary>
    ''' Marks the grid item for deletion, forces the formula option on, then submits and switches
    ''' runtime mode.
    ''' </summary>
    Private Sub cmdConvertToFormula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConvertToFormula.Click
        Me.pItem.SetIsToBeDeleted()
        Me.cbxFormula.Checked = True
        Me.Submit(True)
    End Sub

    Private Sub tbxItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxItemName.MouseHover
        ' The tooltip shows the whole item name, which helps when the text is wider than the box.
        Me.ttpGridProperty.SetToolTip(tbxItemName, tbxItemName.Text)

    End Sub
End Class
