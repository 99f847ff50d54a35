' Properties dialog for an exception-list item. The item constructor loads the item's serialized
' settings into the data-provider display, the range display and the name box, then Init sets the
' icon and localized texts. On OK, the name, the Excel name and each display's settings go into
' one parameter set with a SET_PROPERTIES command, which the item's application processes. pItem
' links both steps.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Excellence
Imports dramevel.bi.et.xMessage
Imports dramevel.bi.et.Communication

<CLSCompliant(False)> _
Public Class BExItemExceptionListProperties
    Inherits System.Windows.Forms.Form

    Private pItem As BExExcelItem

    ''' <summary>
    ''' InitializeComponent must run before InitializeSettings, because the latter uses the controls
    ''' it creates.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()

        pItem = iItem

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeSettings(iItem)
        Init()
    End Sub

    ''' <summary>
    ''' Only texts are set here; no settings are loaded and pItem is not assigned.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub

    Private Sub Init()
        Dim resources As New System.Resources.ResourceManager(GetType(BExItemExceptionListProperties))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lblItemName.Text = BExAddInTexts.ExceptionListName
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOkay.Text = BExAddInTexts.Ok
        tabGeneral.Text = BExAddInTexts.General
        tabContextMenu.Text = BExAddInTexts.ContextMenu
        Me.Text = BExAddInTexts.ExceptionListProperties
    End Sub

#Region "Event Handler"

    Protected Sub ClickOkay(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs) Handles cmdOkay.Click
        Dim lCmd As New BExParameter

        ' Both displays append their entries to this same set before the command entry is added.
        lCmd.Add("ITEM_NAME", 0, txbItemName.Text)
        lCmd.Add("EXCEL_NAME", 0, pItem.ExcelName)
        pDataProviderDisplay.ApplySettings(lCmd)
        pRangeDisplay.ApplySettings(lCmd)

        lCmd.Add("CMD", 0, "SET_PROPERTIES")

        pItem.Application.Process(lCmd)

        ' The dialog result ends ShowDialog; the form is not disposed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lWBProperties As New BExWBProperties(pItem.Application)

            lWBProperties.Show()
        Catch ex As Exception
            ' Errors opening the workbook properties are reported through RaiseXMessage instead of
            ' propagating.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

#End Region

#Region "Methods"

    Private Sub EnableDisableOk(ByVal iCorrect As Boolean)
        cmdOkay.Enabled = iCorrect
    End Sub

    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        Dim lSettings As BExParameter

        ' One settings set feeds both displays and the name box.
        lSettings = BExExcelItem.CopyTo(iItem.Serialize)
        pItem = iItem

        pDataProviderDisplay.SetSettings(iItem, lSettings)

        pRangeDisplay.SetSettings(iItem, lSettings)

        Me.txbItemName.Text = lSettings.Item("ITEM_NAME", 0)

        TabControl1.TabPages.Remove(tabContextMenu)

        ' The range display also needs the item's worksheet and workbook names.
        pRangeDisplay.WorksheetName = pItem.Worksheet.Name
        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        TabControl1.TabPages.Remove(tabContextMenu)

        grpProperties.Text = BExAddInTexts.Properties

        ' The help URL is set only when connected, but the help navigator is set in every case.
        If CommunicationFactory.Connected Then hlpException.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic._ExceptionsPopup, "", Nothing)
        hlpException.SetHelpNavigator(Me, HelpNavigator.Topic)
    End Sub

#End Region

    Private Sub txbItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        ' The tooltip repeats the full name, which helps when the text is wider than the box.
        ttpExceptionListProperty.SetToolTip(txbItemName, txbItemName.Text)
    End Sub
End Class
