' Edits how one attribute row is displayed: its presentation and its text type. The constructor
' passes the row to Init, which fills two combo boxes from small DataTables that pair enum values
' with display texts. Init then preselects the entries that match the row's current values, sets
' the labels, and shows the row's text. Clicking OK writes both selected enum values back into the
' same DataRow and sets DialogResult to OK, so the caller sees the changes through the row it
' passed in.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

Friend NotInheritable Class BExHWindAttrProperties

   Private pDataRow As DataRow

   Public Sub New(ByVal iDataRow As DataRow)
      MyBase.New()

      'Der Aufruf ist für den Windows Form-Designer erforderlich.
      InitializeComponent()

      'Zusätzliche Initialisierungen nach dem Aufruf InitializeComponent() hinzufügen
      Init(iDataRow)
   End Sub

#Region "Buttons"
   Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click
      ' SelectedValue comes from the "Name" column because ValueMember is "Name", so the stored
      ' value is the enum itself and not its display text.
      pDataRow.Item("Presentation") = cmbPresentation.SelectedValue
      pDataRow.Item("TextType") = cmbText.SelectedValue

      Me.DialogResult = System.Windows.Forms.DialogResult.OK
   End Sub

#End Region

#Region "Init"
   Private Sub Init(ByVal iDataRow As DataRow)

      Dim DT As DataTable
      DT = New DataTable
      pDataRow = iDataRow
      With DT.Columns.Add("Name")
         ' The column is typed as the enum so that SelectedValue returns an enum value rather than
         ' a string.
         .DataType = GetType(BExDimension.BExDimensionTextType)
      End With
      DT.Columns.Add("Text")

      ' Row order fixes the indices used below; for example, ShortText is row 1, so a stored
      ' ShortText selects index 1.
      DT.Rows.Add(New Object() {BExDimension.BExDimensionTextType.DefaultText, BExAddInTexts.Default})
      DT.Rows.Add(New Object() {BExDimension.BExDimensionTextType.ShortText, BExAddInTexts.ShortText})
      DT.Rows.Add(New Object() {BExDimension.BExDimensionTextType.MiddleText, BExAddInTexts.MiddleText})
      DT.Rows.Add(New Object() {BExDimension.BExDimensionTextType.LongText, BExAddInTexts.LongText})

      cmbText.DataSource = DT
      cmbText.DisplayMember = "Text"
      cmbText.ValueMember = "Name"

      With pDataRow
         ' If the stored value matches none of the four cases, SelectedIndex keeps whatever the
         ' data binding chose.
         Select Case CInt(.Item("TextType"))
            Case BExDimension.BExDimensionTextType.DefaultText
               cmbText.SelectedIndex = 0
            Case BExDimension.BExDimensionTextType.ShortText
               cmbText.SelectedIndex = 1
            Case BExDimension.BExDimensionTextType.MiddleText
               cmbText.SelectedIndex = 2
            Case BExDimension.BExDimensionTextType.LongText
               cmbText.SelectedIndex = 3
         End Select
      End With


      DT = New DataTable
      DT.Columns.Add("Name").DataType = GetType(BExAttribute.BExPresentation)
      DT.Columns.Add("Text")

      DT.Rows.Add(New Object() {BExAttribute.BExPresentation.Key, BExAddInTexts.Key})
      DT.Rows.Add(New Object() {BExAttribute.BExPresentation.Text, BExAddInTexts.Text})
      DT.Rows.Add(New Object() {BExAttribute.BExPresentation.KeyAndText, BExAddInTexts.KeyAndText})
      DT.Rows.Add(New Object() {BExAttribute.BExPresentation.TextAndKey, BExAddInTexts.TextAndKey})

      cmbPresentation.DataSource = DT
      cmbPresentation.DisplayMember = "Text"
      cmbPresentation.ValueMember = "Name"

      With pDataRow
         Select Case CInt(.Item("Presentation"))
            Case BExAttribute.BExPresentation.Key
               cmbPresentation.SelectedIndex = 0
            Case BExAttribute.BExPresentation.Text
               cmbPresentation.SelectedIndex = 1
            Case BExAttribute.BExPresentation.KeyAndText
               cmbPresentation.SelectedIndex = 2
            Case BExAttribute.BExPresentation.TextAndKey
               cmbPresentation.SelectedIndex = 3
         End Select
      End With

      ' The help namespace is only assigned while a connection exists.
      If CommunicationFactory.Connected Then
         hlpAttribute.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.DisplayAttr, "", Nothing)
         hlpAttribute.SetHelpNavigator(Me, HelpNavigator.Index)
      End If

      lblName.Text = BExAddInTexts.Name
      lblPresentation.Text = BExAddInTexts.Presentation
      lblText.Text = BExAddInTexts.Text

      ' The Text column is only displayed; OK does not write it back.
      tbxAttribute.Text = pDataRow.Item("Text").ToString

   End Sub
#End Region

End Class
