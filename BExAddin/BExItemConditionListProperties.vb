' Dialog for editing a condition list item's name, its autofit flag and the settings of its data
' provider and range panels. Building it with an item fills the controls from the item's
' serialized parameters, then sets localized captions. Pressing OK collects the control values
' into a new parameter set, passes that set to both panels, adds the SET_PROPERTIES command and
' hands it to the item's application.
Imports System.ComponentModel
Imports System.Resources
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

Friend Class BExItemConditionListProperties

    Private pItem As BExExcelItem

    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        pItem = iItem
        InitializeComponent()
        ' This must follow InitializeComponent, because it writes into controls that the call
        ' creates.
        InitializeSettings(iItem)
        Init()
        'Add any initialization after the InitializeComponent() call

    End Sub

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
        Init()

    End Sub

    Private Sub Init()
        Dim res_mgr As New ResourceManager(GetType(BExItemConditionListProperties))

        Me.Icon = CType(res_mgr.GetObject("$this.Icon"), System.Drawing.Icon)

        Me.lblItemName.Text = BExAddInTexts.ConditionListName
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOkay.Text = BExAddInTexts.Ok
        Me.chbAutoFit.Text = BExAddInTexts.AutoFit
        Me.Text = BExAddInTexts.ConditionListProperties

    End Sub

    Protected Sub ClickOkay(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs) Handles cmdOkay.Click
        Dim lParameter As New BExParameter
        Dim lAutoFitString As String
        lParameter.Add("ITEM_NAME", 0, Me.txbItemName.Text)
        If Me.chbAutoFit.Checked Then
            ' Autofit is sent as a flag string, "X" when checked and empty otherwise;
            ' InitializeSettings reads any non-empty value back as checked.
            lAutoFitString = "X"
        Else
            lAutoFitString = ""
        End If
        lParameter.Add("AUTOFIT", 0, lAutoFitString)
        lParameter.Add("EXCEL_NAME", 0, pItem.ExcelName)
        ' Both panels get the same parameter set, and the command entry is added only after them.
        pDataProviderDisplay.ApplySettings(lParameter)
        pRangeDisplay.ApplySettings(lParameter)

        lParameter.Add("CMD", 0, "SET_PROPERTIES")
        pItem.Application.Process(lParameter)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lWBProperties As New BExWBProperties(Me.pItem.Application)
            lWBProperties.Show()
        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)
        End Try
    End Sub

    Private Sub EnableDisableOk(ByVal iCorrect As Boolean)
        Me.cmdOkay.Enabled = iCorrect
    End Sub

    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        ' The controls start from the same keyed parameters that ClickOkay later sends.
        Dim lParameter As BExParameter = BExExcelItem.CopyTo(iItem.Serialize)
        Me.pItem = iItem
        pDataProviderDisplay.SetSettings(iItem, lParameter)
        pRangeDisplay.SetSettings(iItem, lParameter)
        If lParameter.Item("AUTOFIT", 0) = "" Then
            chbAutoFit.Checked = False
        Else
            chbAutoFit.Checked = True
        End If
        Me.txbItemName.Text = lParameter.Item("ITEM_NAME", 0)
        pRangeDisplay.WorksheetName = CStr(pItem.Worksheet.Name)
        pRangeDisplay.WorkBookName = CStr(pItem.Application.Workbook.Name)

        ' Help is set up only while a connection exists.
        If CommunicationFactory.Connected Then
            hlpCondition.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.ProvProperties, "", Nothing)
            hlpCondition.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)
        End If
    End Sub

    Private Sub txbItemName_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        ' Shows the whole name as a tooltip, for when it is wider than the box.
        ttpConditionListProperty.SetToolTip(txbItemName, txbItemName.Text)
    End Sub
End Class
