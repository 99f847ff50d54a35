' A dialog that edits the "TextType" and "Presentation" columns of a DataRow supplied by the
' caller. The constructor builds the designer controls and then calls Init. Init keeps the row,
' fills each combo box from a small table of enum values and labels, and preselects the entry that
' matches the row's current value. The OK handler writes both selections back into that same row
' and sets DialogResult to OK, so the caller sees the change in its own row.
Imports dramevel.bi.et.analyzer.api

''' <summary>
''' Summary description for BExHWindNodeTypeProperties.
''' </summary>
Friend NotInheritable Class BExHWindNodeTypeProperties
    Inherits System.Windows.Forms.Form

#Region "Member"
    ''' <summary>
    ''' The caller's row. Init stores it and btnOkay_Click writes into it, so edits go straight to
    ''' the caller's table.
    ''' </summary>
    Dim pDataRow As DataRow
#End Region

#Region "Constructors"
    Sub New(ByVal iDataRow As DataRow)
        InitializeComponent()
        ' Must follow InitializeComponent, because Init uses the combo boxes, labels and help
        ' provider that it creates.
        Init(iDataRow)
    End Sub

#End Region

#Region "Private Functions"
    Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click

        ' Because ValueMember is "Name", SelectedValue returns the enum held in that column. In
        ' the code shown, this handler is the only place that changes the row.
        pDataRow.Item("Presentation") = Me.cmbPresentation.SelectedValue
        pDataRow.Item("TextType") = Me.cmbText.SelectedValue
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

#End Region

#Region "Subs"
    Private Sub Init(ByVal iDataRow As DataRow)
        Dim DataTable As New DataTable
        pDataRow = iDataRow
        Me.Text = BExAddInTexts.Properties

        ' Typing the "Name" column as the enum makes SelectedValue return an enum value rather
        ' than a string.
        DataTable.Columns.Add("Name").DataType = GetType(BExDimension.BExDimensionTextType)
        DataTable.Columns.Add("Text")
        DataTable.Rows.Add(New Object() {BExDimension.BExDimensionTextType.TECHNICAL_NAME, BExAddInTexts.Default})
        DataTable.Rows.Add(New Object() {BExDimension.BExDimensionTextType.SHORT_TEXT, BExAddInTexts.ShortText})
        DataTable.Rows.Add(New Object() {BExDimension.BExDimensionTextType.MIDDLE_TEXT, BExAddInTexts.MiddleText})
        DataTable.Rows.Add(New Object() {BExDimension.BExDimensionTextType.LONG_TEXT, BExAddInTexts.LongText})
        cmbText.DataSource = DataTable
        cmbText.DisplayMember = "Text"
        cmbText.ValueMember = "Name"

        ' Maps the stored integer to that item's position in the table above; for example,
        ' SHORT_TEXT selects index 1. A value matching no case leaves the selection made by the
        ' binding.
        Select Case CInt(pDataRow.Item("TextType"))
            Case BExDimension.BExDimensionTextType.TECHNICAL_NAME
                cmbText.SelectedIndex = 0
            Case BExDimension.BExDimensionTextType.SHORT_TEXT
                cmbText.SelectedIndex = 1
            Case BExDimension.BExDimensionTextType.MIDDLE_TEXT
                cmbText.SelectedIndex = 2
            Case BExDimension.BExDimensionTextType.LONG_TEXT
                cmbText.SelectedIndex = 3
        End Select


        ' A new table is created so cmbText keeps its own data source.
        DataTable = New DataTable
        DataTable.Columns.Add("Name").DataType = GetType(BExAttribute.BExPresentation)

        DataTable.Columns.Add("Text")
        DataTable.Rows.Add(New Object() {BExAttribute.BExPresentation.Key, BExAddInTexts.Key})
        DataTable.Rows.Add(New Object() {BExAttribute.BExPresentation.Text, BExAddInTexts.Text})
        DataTable.Rows.Add(New Object() {BExAttribute.BExPresentation.KeyAndText, BExAddInTexts.KeyAndText})
        DataTable.Rows.Add(New Object() {BExAttribute.BExPresentation.TextAndKey, BExAddInTexts.TextAndKey})
        cmbPresentation.DataSource = DataTable
        cmbPresentation.DisplayMember = "Text"
        cmbPresentation.ValueMember = "Name"

        Select Case CInt(pDataRow.Item("Presentation"))
            Case BExAttribute.BExPresentation.Key
                cmbPresentation.SelectedIndex = 0
            Case BExAttribute.BExPresentation.Text
                cmbPresentation.SelectedIndex = 1
            Case BExAttribute.BExPresentation.KeyAndText
                cmbPresentation.SelectedIndex = 2
            Case BExAttribute.BExPresentation.TextAndKey
                cmbPresentation.SelectedIndex = 3
        End Select

        ' The help address is fetched through the communication services, so help is wired only
        ' while connected.
        If Communication.CommunicationFactory.Connected Then
            hlpAttribute.HelpNamespace = Communication.BExURLServices.GetDocuUrl(Communication.BExURLServices.BExTopic.Attributes, "", Nothing)
            hlpAttribute.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)
        End If
        lblName.Text = BExAddInTexts.Name
        lblPresentation.Text = BExAddInTexts.Presentation
        lblText.Text = BExAddInTexts.Text


        tbxAttribute.Text = pDataRow.Item("Text").ToString
    End Sub


#End Region
End Class
