' Shows and edits the properties of a message-list item in a modal dialog. On load it builds the
' context-menu control, fills every control from the item's serialized parameters and sets
' localized texts and help. On OK it gathers those values, plus each sub-display's own settings,
' into one SET_PROPERTIES parameter set and passes it to the item's application for processing.
' The tab selected on OK is kept in a shared field and reselected the next time the dialog opens.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api
Public Class BExItemMessageListProperties
	Inherits System.Windows.Forms.Form

       ''' <summary>
       ''' Keeps the item whose settings the dialog shows; the Load handler and OK both read it.
       ''' </summary>
       Friend Sub New(ByVal iItem As BExExcelItem)
           MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           'Add any initialization after the InitializeComponent() call
           pItem = iItem
       End Sub
       Friend Sub New()
           MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           'Add any initialization after the InitializeComponent() call
       End Sub

       Dim pItem As BExExcelItem
       ''' <summary>
       ''' Created in the Load handler rather than by the designer, because it needs the item at
       ''' construction.
       ''' </summary>
       Private WithEvents pContextMenuDisplay As BExContextMenuDisplay

       ''' <summary>
       ''' The order matters: the context-menu control must exist before InitializeSettings calls
       ''' SetSettings on it, and Init runs afterwards because it reads the item's worksheet and
       ''' workbook names.
       ''' </summary>
       Private Sub BExItemMessageListProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

           pContextMenuDisplay = New BExContextMenuDisplay(pItem)
           tabContextMenu.Controls.Add(pContextMenuDisplay)
           pContextMenuDisplay.Location = New System.Drawing.Point(8, 8)
           pContextMenuDisplay.Name = "pContextMenuDisplay"
           pContextMenuDisplay.Size = New System.Drawing.Size(336, 192)
           pContextMenuDisplay.TabIndex = 0
           InitializeSettings(pItem)

           Init()

       End Sub

       Private Sub ClickOkay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOkay.Click
           Dim lParameter As New BExParameter
           Dim lChangedParameter As String

           ' Each sub-display adds its own keys to the same parameter set, so the item's
           ' application receives every setting in one Process call.
           lParameter.Add("ITEM_NAME", 0, txbItemName.Text)
           lParameter.Add("EXCEL_NAME", 0, pItem.ExcelName)
           pContextMenuDisplay.ApplySettings(lParameter)
           pRangeDisplay.ApplySettings(lParameter)
           pClippingDisplay.ApplySettings(lParameter)


           lParameter.Add("CMD", 0, "SET_PROPERTIES")
           ' Check boxes are encoded as "X" when checked and an empty string otherwise, matching
           ' how InitializeSettings decodes them.
           If cbxAutoFit.Checked Then
               lChangedParameter = "X"
           Else
               lChangedParameter = ""
           End If
           lParameter.Add("AUTOFIT", 0, lChangedParameter)
           If chxDisplayWarnings.Checked Then
               lChangedParameter = "X"
           Else
               lChangedParameter = ""
           End If
           lParameter.Add("DISPLAYWARNINGS", 0, lChangedParameter)
           If chxDisplayInformation.Checked Then
               lChangedParameter = "X"
           Else
               lChangedParameter = ""
           End If
           lParameter.Add("DISPLAYINFORMATION", 0, lChangedParameter)
           If chxDisplaySuccess.Checked Then
               lChangedParameter = "X"
           Else
               lChangedParameter = ""
           End If
           lParameter.Add("DISPLAYSUCCESS", 0, lChangedParameter)

           ' Saved before processing, so a later instance of this dialog opens on the same tab.
           psDefaultTabName = tbcProperties.SelectedTab.Name
           pItem.Application.Process(lParameter)
           ' The dialog result ends ShowDialog; the form is not disposed, so this instance can be shown again.
           Me.DialogResult = System.Windows.Forms.DialogResult.OK
       End Sub

       ''' <summary>
       ''' Opens the workbook properties window without blocking this dialog; any exception is
       ''' reported through BExXMessage instead of propagating.
       ''' </summary>
       Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
           Try
               Dim lProperty As New BExWBProperties(pItem.Application)
               lProperty.Show()
           Catch lExc As Exception
               BExXMessage.RaiseXMessage(lExc)
           End Try
       End Sub
       ''' <summary>
       ''' The OK button is enabled only while the range display reports that the entered range is
       ''' correct.
       ''' </summary>
       Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
           cmdOkay.Enabled = iCorrect
       End Sub


       Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
           ' Works on a copy of the item's serialized state; every value is read at index 0.
           Dim lParameters As BExParameter = BExExcelItem.CopyTo(iItem.Serialize)
           pItem = iItem
           pContextMenuDisplay.SetSettings(iItem, lParameters)
           pRangeDisplay.SetSettings(iItem, lParameters)
           pClippingDisplay.SetSettings(iItem, lParameters)

           txbItemName.Text = lParameters.Item("ITEM_NAME", 0)
           ' Any non-empty value counts as set, so a stored "X" is shown as checked and is written
           ' back as "X" on OK.
           If lParameters.Item("AUTOFIT", 0) = "" Then
               cbxAutoFit.Checked = False
           Else
               cbxAutoFit.Checked = True
           End If


           If lParameters.Item("DISPLAYWARNINGS", 0) = "" Then
               chxDisplayWarnings.Checked = False
           Else
               chxDisplayWarnings.Checked = True
           End If

           If lParameters.Item("DISPLAYSUCCESS", 0) = "" Then
               chxDisplaySuccess.Checked = False
           Else
               chxDisplaySuccess.Checked = True
           End If

           If lParameters.Item("DISPLAYINFORMATION", 0) = "" Then
               chxDisplayInformation.Checked = False
           Else
               chxDisplayInformation.Checked = True
           End If

       End Sub

       Private Sub Init()
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))
           Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
           lblItemName.Text = BExAddInTexts.MessageName
           cmdCancel.Text = BExAddInTexts.Cancel
           cmdOkay.Text = BExAddInTexts.Ok
           tabGeneral.Text = BExAddInTexts.General
           tabClipping.Text = BExAddInTexts.Clipping
           tabContextMenu.Text = BExAddInTexts.ContextMenu
           MyBase.Text = BExAddInTexts.MessageProperties
           cbxAutoFit.Text = BExAddInTexts.AutoFit
           chxDisplayWarnings.Text = BExAddInTexts.DisplayWarnings
           chxDisplaySuccess.Text = BExAddInTexts.DisplaySuccessMessages
           chxDisplayInformation.Text = BExAddInTexts.DisplayInformation
           pRangeDisplay.WorksheetName = pItem.Worksheet.Name
           pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name
           ' The context-menu page is taken out of the tab control, yet its control still receives
           ' SetSettings on load and ApplySettings on OK.
           tbcProperties.TabPages.Remove(tabContextMenu)
           Dim lTabPage As TabPage
           Dim lMessage As dramevel.bi.et.Communication.RSR_XLS_RFC.BICS_PROV_T_MESSAGE
           Dim lUrlParameter As String

           ' Tabs are matched by Name; if no page matches, the designer's default selection stays.
           If Not psDefaultTabName = "" Then
               For Each lTabPage In tbcProperties.TabPages
                   If psDefaultTabName = lTabPage.Name Then
                       tbcProperties.SelectedTab = lTabPage
                   End If
               Next
           End If
           ' The help link is set only when a connection exists, using the installation
           ' documentation topic.
           If CommunicationFactory.Connected Then
               lUrlParameter = ""
               lMessage = Nothing
               hlpMessage.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.bilInstallation, lUrlParameter, lMessage)
               hlpMessage.SetHelpNavigator(Me, HelpNavigator.Index)
           End If
       End Sub

       Private Sub txbItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
           ' Shows the full item name as a tooltip, so a name wider than the text box can still be
           ' read.
           ttpMessageListProperty.SetToolTip(txbItemName, txbItemName.Text)
       End Sub

       ''' <summary>
       ''' Shared, so the remembered tab applies to every instance in the process and starts out
       ''' empty.
       ''' </summary>
       Shared psDefaultTabName As String
   End Class
