Partial Class BExHWindKeyfigureProperties
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

   'Das Formular überschreibt den Löschvorgang der Basisklasse.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Wird vom Windows Form-Designer benötigt.
   Private components As System.ComponentModel.IContainer

   Private WithEvents tbpListCalculation As System.Windows.Forms.TabPage
   Private WithEvents chkAlsoApplyToResults As System.Windows.Forms.CheckBox
   Private WithEvents chkCumulated As System.Windows.Forms.CheckBox
   Private WithEvents btnOk As System.Windows.Forms.Button
   Private WithEvents btnTechnicalNames As System.Windows.Forms.Button
   Friend WithEvents hlpKyfProperties As System.Windows.Forms.HelpProvider
   Friend WithEvents lblCalculations As System.Windows.Forms.Label
   Friend WithEvents ttpKyfProp As System.Windows.Forms.ToolTip
   Private WithEvents lblDecimalPlaces As System.Windows.Forms.Label
   Private WithEvents tbpSorting As System.Windows.Forms.TabPage
   Private WithEvents btnCancel As System.Windows.Forms.Button
   Private WithEvents lblScalingFactor As System.Windows.Forms.Label
   Private WithEvents rdbDescending As System.Windows.Forms.RadioButton
   Private WithEvents cmbCalculationAxis As System.Windows.Forms.ComboBox
   Private WithEvents cbxHighlighting As System.Windows.Forms.CheckBox
   Private WithEvents rdbLeavSorting As System.Windows.Forms.RadioButton
   Private WithEvents rdbAscending As System.Windows.Forms.RadioButton
   Private WithEvents tbpNumberFormat As System.Windows.Forms.TabPage
   Private WithEvents cmbCalculateSingleValues As System.Windows.Forms.ComboBox
   Private WithEvents cmbCalculateResults As System.Windows.Forms.ComboBox
   Private WithEvents lblCalculateSingleValuesAs As System.Windows.Forms.Label
   Private WithEvents lblCalculateResultAs As System.Windows.Forms.Label
   Private WithEvents tbctrlProperties As System.Windows.Forms.TabControl
   Private WithEvents cmbScalingFactor As System.Windows.Forms.ComboBox
   Private WithEvents cmbDecimalPlaces As System.Windows.Forms.ComboBox

   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHWindKeyfigureProperties))
      Me.btnOk = New System.Windows.Forms.Button
      Me.btnCancel = New System.Windows.Forms.Button
      Me.tbctrlProperties = New System.Windows.Forms.TabControl
      Me.tbpNumberFormat = New System.Windows.Forms.TabPage
      Me.cbxHighlighting = New System.Windows.Forms.CheckBox
      Me.cmbScalingFactor = New System.Windows.Forms.ComboBox
      Me.cmbDecimalPlaces = New System.Windows.Forms.ComboBox
      Me.lblScalingFactor = New System.Windows.Forms.Label
      Me.lblDecimalPlaces = New System.Windows.Forms.Label
      Me.tbpListCalculation = New System.Windows.Forms.TabPage
      Me.lblCalculations = New System.Windows.Forms.Label
      Me.cmbCalculationAxis = New System.Windows.Forms.ComboBox
      Me.chkAlsoApplyToResults = New System.Windows.Forms.CheckBox
      Me.chkCumulated = New System.Windows.Forms.CheckBox
      Me.cmbCalculateSingleValues = New System.Windows.Forms.ComboBox
      Me.cmbCalculateResults = New System.Windows.Forms.ComboBox
      Me.lblCalculateSingleValuesAs = New System.Windows.Forms.Label
      Me.lblCalculateResultAs = New System.Windows.Forms.Label
      Me.tbpSorting = New System.Windows.Forms.TabPage
      Me.rdbLeavSorting = New System.Windows.Forms.RadioButton
      Me.rdbAscending = New System.Windows.Forms.RadioButton
      Me.rdbDescending = New System.Windows.Forms.RadioButton
      Me.btnTechnicalNames = New System.Windows.Forms.Button
      Me.ttpKyfProp = New System.Windows.Forms.ToolTip(Me.components)
      Me.hlpKyfProperties = New System.Windows.Forms.HelpProvider
      Me.tbctrlProperties.SuspendLayout()
      Me.tbpNumberFormat.SuspendLayout()
      Me.tbpListCalculation.SuspendLayout()
      Me.tbpSorting.SuspendLayout()
      Me.SuspendLayout()
      '
      'btnOk
      '
      Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnOk.Location = New System.Drawing.Point(176, 240)
      Me.btnOk.Name = "btnOk"
      Me.btnOk.Size = New System.Drawing.Size(80, 22)
      Me.btnOk.TabIndex = 7
      Me.btnOk.Text = "OK"
      '
      'btnCancel
      '
      Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnCancel.Location = New System.Drawing.Point(264, 240)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(80, 22)
      Me.btnCancel.TabIndex = 8
      Me.btnCancel.Text = "Cancel"
      '
      'tbctrlProperties
      '
      Me.tbctrlProperties.Controls.Add(Me.tbpNumberFormat)
      Me.tbctrlProperties.Controls.Add(Me.tbpListCalculation)
      Me.tbctrlProperties.Controls.Add(Me.tbpSorting)
      Me.tbctrlProperties.Location = New System.Drawing.Point(8, 8)
      Me.tbctrlProperties.Name = "tbctrlProperties"
      Me.tbctrlProperties.SelectedIndex = 0
      Me.tbctrlProperties.Size = New System.Drawing.Size(336, 224)
      Me.tbctrlProperties.TabIndex = 4
      '
      'tbpNumberFormat
      '
      Me.tbpNumberFormat.Controls.Add(Me.cbxHighlighting)
      Me.tbpNumberFormat.Controls.Add(Me.cmbScalingFactor)
      Me.tbpNumberFormat.Controls.Add(Me.cmbDecimalPlaces)
      Me.tbpNumberFormat.Controls.Add(Me.lblScalingFactor)
      Me.tbpNumberFormat.Controls.Add(Me.lblDecimalPlaces)
      Me.tbpNumberFormat.Location = New System.Drawing.Point(4, 22)
      Me.tbpNumberFormat.Name = "tbpNumberFormat"
      Me.tbpNumberFormat.Size = New System.Drawing.Size(328, 198)
      Me.tbpNumberFormat.TabIndex = 2
      Me.tbpNumberFormat.Text = "Number Format"
      '
      'cbxHighlighting
      '
      Me.cbxHighlighting.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.cbxHighlighting.Location = New System.Drawing.Point(8, 112)
      Me.cbxHighlighting.Name = "cbxHighlighting"
      Me.cbxHighlighting.Size = New System.Drawing.Size(176, 24)
      Me.cbxHighlighting.TabIndex = 5
      Me.cbxHighlighting.Text = "Highlighting"
      '
      'cmbScalingFactor
      '
      Me.cmbScalingFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbScalingFactor.ItemHeight = 13
      Me.cmbScalingFactor.Location = New System.Drawing.Point(8, 24)
      Me.cmbScalingFactor.Name = "cmbScalingFactor"
      Me.cmbScalingFactor.Size = New System.Drawing.Size(128, 21)
      Me.cmbScalingFactor.TabIndex = 2
      '
      'cmbDecimalPlaces
      '
      Me.cmbDecimalPlaces.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbDecimalPlaces.ItemHeight = 13
      Me.cmbDecimalPlaces.Location = New System.Drawing.Point(8, 74)
      Me.cmbDecimalPlaces.Name = "cmbDecimalPlaces"
      Me.cmbDecimalPlaces.Size = New System.Drawing.Size(128, 21)
      Me.cmbDecimalPlaces.TabIndex = 4
      '
      'lblScalingFactor
      '
      Me.lblScalingFactor.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblScalingFactor.Location = New System.Drawing.Point(8, 8)
      Me.lblScalingFactor.Name = "lblScalingFactor"
      Me.lblScalingFactor.Size = New System.Drawing.Size(128, 18)
      Me.lblScalingFactor.TabIndex = 1
      Me.lblScalingFactor.Text = "Scaling Factor"
      '
      'lblDecimalPlaces
      '
      Me.lblDecimalPlaces.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblDecimalPlaces.Location = New System.Drawing.Point(8, 56)
      Me.lblDecimalPlaces.Name = "lblDecimalPlaces"
      Me.lblDecimalPlaces.Size = New System.Drawing.Size(128, 18)
      Me.lblDecimalPlaces.TabIndex = 3
      Me.lblDecimalPlaces.Text = "Decimal Places"
      '
      'tbpListCalculation
      '
      Me.tbpListCalculation.Controls.Add(Me.lblCalculations)
      Me.tbpListCalculation.Controls.Add(Me.cmbCalculationAxis)
      Me.tbpListCalculation.Controls.Add(Me.chkAlsoApplyToResults)
      Me.tbpListCalculation.Controls.Add(Me.chkCumulated)
      Me.tbpListCalculation.Controls.Add(Me.cmbCalculateSingleValues)
      Me.tbpListCalculation.Controls.Add(Me.cmbCalculateResults)
      Me.tbpListCalculation.Controls.Add(Me.lblCalculateSingleValuesAs)
      Me.tbpListCalculation.Controls.Add(Me.lblCalculateResultAs)
      Me.tbpListCalculation.Location = New System.Drawing.Point(4, 22)
      Me.tbpListCalculation.Name = "tbpListCalculation"
      Me.tbpListCalculation.Size = New System.Drawing.Size(328, 198)
      Me.tbpListCalculation.TabIndex = 0
      Me.tbpListCalculation.Text = "Calculations"
      '
      'lblCalculations
      '
      Me.lblCalculations.Location = New System.Drawing.Point(8, 4)
      Me.lblCalculations.Name = "lblCalculations"
      Me.lblCalculations.Size = New System.Drawing.Size(296, 16)
      Me.lblCalculations.TabIndex = 7
      Me.lblCalculations.Text = "Calculations apply to displayed data only."
      '
      'cmbCalculationAxis
      '
      Me.cmbCalculationAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbCalculationAxis.Location = New System.Drawing.Point(8, 168)
      Me.cmbCalculationAxis.Name = "cmbCalculationAxis"
      Me.cmbCalculationAxis.Size = New System.Drawing.Size(312, 21)
      Me.cmbCalculationAxis.TabIndex = 6
      '
      'chkAlsoApplyToResults
      '
      Me.chkAlsoApplyToResults.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkAlsoApplyToResults.Location = New System.Drawing.Point(8, 146)
      Me.chkAlsoApplyToResults.Name = "chkAlsoApplyToResults"
      Me.chkAlsoApplyToResults.Size = New System.Drawing.Size(200, 16)
      Me.chkAlsoApplyToResults.TabIndex = 5
      Me.chkAlsoApplyToResults.Text = "Also Apply to Results"
      '
      'chkCumulated
      '
      Me.chkCumulated.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkCumulated.Location = New System.Drawing.Point(8, 122)
      Me.chkCumulated.Name = "chkCumulated"
      Me.chkCumulated.Size = New System.Drawing.Size(200, 16)
      Me.chkCumulated.TabIndex = 4
      Me.chkCumulated.Text = " Cumulated "
      '
      'cmbCalculateSingleValues
      '
      Me.cmbCalculateSingleValues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbCalculateSingleValues.Location = New System.Drawing.Point(8, 96)
      Me.cmbCalculateSingleValues.Name = "cmbCalculateSingleValues"
      Me.cmbCalculateSingleValues.Size = New System.Drawing.Size(312, 21)
      Me.cmbCalculateSingleValues.TabIndex = 3
      '
      'cmbCalculateResults
      '
      Me.cmbCalculateResults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbCalculateResults.Location = New System.Drawing.Point(8, 48)
      Me.cmbCalculateResults.Name = "cmbCalculateResults"
      Me.cmbCalculateResults.Size = New System.Drawing.Size(312, 21)
      Me.cmbCalculateResults.TabIndex = 1
      '
      'lblCalculateSingleValuesAs
      '
      Me.lblCalculateSingleValuesAs.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblCalculateSingleValuesAs.Location = New System.Drawing.Point(8, 80)
      Me.lblCalculateSingleValuesAs.Name = "lblCalculateSingleValuesAs"
      Me.lblCalculateSingleValuesAs.Size = New System.Drawing.Size(152, 18)
      Me.lblCalculateSingleValuesAs.TabIndex = 2
      Me.lblCalculateSingleValuesAs.Text = "Calculate Single Values as"
      '
      'lblCalculateResultAs
      '
      Me.lblCalculateResultAs.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblCalculateResultAs.Location = New System.Drawing.Point(8, 32)
      Me.lblCalculateResultAs.Name = "lblCalculateResultAs"
      Me.lblCalculateResultAs.Size = New System.Drawing.Size(128, 24)
      Me.lblCalculateResultAs.TabIndex = 0
      Me.lblCalculateResultAs.Text = "Calculate Result as"
      '
      'tbpSorting
      '
      Me.tbpSorting.Controls.Add(Me.rdbLeavSorting)
      Me.tbpSorting.Controls.Add(Me.rdbAscending)
      Me.tbpSorting.Controls.Add(Me.rdbDescending)
      Me.tbpSorting.Location = New System.Drawing.Point(4, 22)
      Me.tbpSorting.Name = "tbpSorting"
      Me.tbpSorting.Size = New System.Drawing.Size(328, 198)
      Me.tbpSorting.TabIndex = 1
      Me.tbpSorting.Text = "Sorting"
      '
      'rdbLeavSorting
      '
      Me.rdbLeavSorting.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.rdbLeavSorting.Location = New System.Drawing.Point(8, 16)
      Me.rdbLeavSorting.Name = "rdbLeavSorting"
      Me.rdbLeavSorting.Size = New System.Drawing.Size(216, 24)
      Me.rdbLeavSorting.TabIndex = 1
      Me.rdbLeavSorting.Text = "Leave Sorting"
      '
      'rdbAscending
      '
      Me.rdbAscending.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.rdbAscending.Location = New System.Drawing.Point(8, 64)
      Me.rdbAscending.Name = "rdbAscending"
      Me.rdbAscending.Size = New System.Drawing.Size(216, 24)
      Me.rdbAscending.TabIndex = 3
      Me.rdbAscending.Text = "Ascending"
      '
      'rdbDescending
      '
      Me.rdbDescending.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.rdbDescending.Location = New System.Drawing.Point(8, 40)
      Me.rdbDescending.Name = "rdbDescending"
      Me.rdbDescending.Size = New System.Drawing.Size(216, 24)
      Me.rdbDescending.TabIndex = 2
      Me.rdbDescending.Text = "Descending"
      '
      'btnTechnicalNames
      '
      Me.btnTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.btnTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnTechnicalNames.Image = CType(resources.GetObject("btnTechnicalNames.Image"), System.Drawing.Image)
      Me.btnTechnicalNames.Location = New System.Drawing.Point(8, 240)
      Me.btnTechnicalNames.Name = "btnTechnicalNames"
      Me.btnTechnicalNames.Size = New System.Drawing.Size(22, 22)
      Me.btnTechnicalNames.TabIndex = 6
      '
      'BExHWindKeyfigureProperties
      '
      Me.AcceptButton = Me.btnOk
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.CancelButton = Me.btnCancel
      Me.ClientSize = New System.Drawing.Size(354, 271)
      Me.Controls.Add(Me.btnTechnicalNames)
      Me.Controls.Add(Me.tbctrlProperties)
      Me.Controls.Add(Me.btnOk)
      Me.Controls.Add(Me.btnCancel)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.HelpButton = True
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "BExHWindKeyfigureProperties"
      Me.Text = "Properties for"
      Me.tbctrlProperties.ResumeLayout(False)
      Me.tbpNumberFormat.ResumeLayout(False)
      Me.tbpListCalculation.ResumeLayout(False)
      Me.tbpSorting.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

#End Region

End Class
