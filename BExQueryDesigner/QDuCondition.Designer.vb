Partial Class QDuCondition
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oValueFrom = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
        Me.oPanelBottom = New System.Windows.Forms.Panel
        Me.oPanelCondition = New System.Windows.Forms.Panel
        Me.oStructure1 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oStructure2 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oOperator = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oValueTo = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
        Me.oPanelConditionButton = New System.Windows.Forms.Panel
        Me.oAdd = New QDiButtonCommand
        Me.oPanelMiddle = New System.Windows.Forms.Panel
        Me.oConditionLines = New System.Windows.Forms.ListView
        Me.oPanelConditionsButtons = New System.Windows.Forms.Panel
        Me.oRemove = New QDiButtonCommand
        Me.oNew = New QDiButtonCommand
        Me.oPanelTop = New System.Windows.Forms.Panel
        Me.oConditionType = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        CType(Me.oValueFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelBottom.SuspendLayout()
        Me.oPanelCondition.SuspendLayout()
        CType(Me.oStructure1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oStructure2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oValueTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelConditionButton.SuspendLayout()
        Me.oPanelMiddle.SuspendLayout()
        Me.oPanelConditionsButtons.SuspendLayout()
        Me.oPanelTop.SuspendLayout()
        CType(Me.oConditionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oValueFrom
        '
        Me.oValueFrom.CheckInteger = False
        Me.oValueFrom.CheckTechnicalName = False
        Me.oValueFrom.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oValueFrom.EditText = ""
        Me.oValueFrom.Enabled = False
        Me.oValueFrom.ErrorProvider = Nothing
        Me.oValueFrom.GlobalDefault = Nothing
        Me.oValueFrom.IsConstant = False
        Me.oValueFrom.IsNumber = False
        Me.oValueFrom.Location = New System.Drawing.Point(256, 0)
        Me.oValueFrom.Name = "oValueFrom"
        Me.oValueFrom.PreventChangedEvent = False
        Me.oValueFrom.Size = New System.Drawing.Size(88, 38)
        Me.oValueFrom.TabIndex = 17
        Me.oValueFrom.Text = "Value from"
        Me.oValueFrom.ToUpper = True
        Me.oValueFrom.Value = Nothing
        Me.oValueFrom.WithDefault = False
        Me.oValueFrom.WithF4 = True
        Me.oValueFrom.WithVariables = False
        '
        'oPanelBottom
        '
        Me.oPanelBottom.Controls.Add(Me.oPanelCondition)
        Me.oPanelBottom.Controls.Add(Me.oPanelConditionButton)
        Me.oPanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oPanelBottom.Location = New System.Drawing.Point(0, 260)
        Me.oPanelBottom.Name = "oPanelBottom"
        Me.oPanelBottom.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelBottom.Size = New System.Drawing.Size(456, 88)
        Me.oPanelBottom.TabIndex = 18
        '
        'oPanelCondition
        '
        Me.oPanelCondition.Controls.Add(Me.oStructure1)
        Me.oPanelCondition.Controls.Add(Me.oStructure2)
        Me.oPanelCondition.Controls.Add(Me.oOperator)
        Me.oPanelCondition.Controls.Add(Me.oValueFrom)
        Me.oPanelCondition.Controls.Add(Me.oValueTo)
        Me.oPanelCondition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelCondition.Location = New System.Drawing.Point(5, 0)
        Me.oPanelCondition.Name = "oPanelCondition"
        Me.oPanelCondition.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelCondition.Size = New System.Drawing.Size(355, 88)
        Me.oPanelCondition.TabIndex = 25
        '
        'oStructure1
        '
        Me.oStructure1.ErrorProvider = Nothing
        Me.oStructure1.GlobalDefault = Nothing
        Me.oStructure1.Location = New System.Drawing.Point(0, 0)
        Me.oStructure1.Name = "oStructure1"
        Me.oStructure1.PreventChangedEvent = False
        Me.oStructure1.Size = New System.Drawing.Size(96, 38)
        Me.oStructure1.TabIndex = 19
        Me.oStructure1.Text = "Structure1"
        Me.oStructure1.WithDefault = False
        '
        'oStructure2
        '
        Me.oStructure2.ErrorProvider = Nothing
        Me.oStructure2.GlobalDefault = Nothing
        Me.oStructure2.Location = New System.Drawing.Point(96, 0)
        Me.oStructure2.Name = "oStructure2"
        Me.oStructure2.PreventChangedEvent = False
        Me.oStructure2.Size = New System.Drawing.Size(96, 38)
        Me.oStructure2.TabIndex = 20
        Me.oStructure2.Text = "Structure2"
        Me.oStructure2.WithDefault = False
        '
        'oOperator
        '
        Me.oOperator.ErrorProvider = Nothing
        Me.oOperator.GlobalDefault = Nothing
        Me.oOperator.Location = New System.Drawing.Point(192, 0)
        Me.oOperator.Name = "oOperator"
        Me.oOperator.PreventChangedEvent = False
        Me.oOperator.Size = New System.Drawing.Size(64, 38)
        Me.oOperator.TabIndex = 21
        Me.oOperator.Text = "Operator"
        Me.oOperator.WithDefault = False
        '
        'oValueTo
        '
        Me.oValueTo.CheckInteger = False
        Me.oValueTo.CheckTechnicalName = False
        Me.oValueTo.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oValueTo.EditText = ""
        Me.oValueTo.Enabled = False
        Me.oValueTo.ErrorProvider = Nothing
        Me.oValueTo.GlobalDefault = Nothing
        Me.oValueTo.IsConstant = False
        Me.oValueTo.IsNumber = False
        Me.oValueTo.Location = New System.Drawing.Point(256, 40)
        Me.oValueTo.Name = "oValueTo"
        Me.oValueTo.PreventChangedEvent = False
        Me.oValueTo.Size = New System.Drawing.Size(88, 38)
        Me.oValueTo.TabIndex = 18
        Me.oValueTo.Text = "Value to"
        Me.oValueTo.ToUpper = True
        Me.oValueTo.Value = Nothing
        Me.oValueTo.WithDefault = False
        Me.oValueTo.WithF4 = True
        Me.oValueTo.WithVariables = False
        '
        'oPanelConditionButton
        '
        Me.oPanelConditionButton.Controls.Add(Me.oAdd)
        Me.oPanelConditionButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelConditionButton.Location = New System.Drawing.Point(360, 0)
        Me.oPanelConditionButton.Name = "oPanelConditionButton"
        Me.oPanelConditionButton.Padding = New System.Windows.Forms.Padding(1)
        Me.oPanelConditionButton.Size = New System.Drawing.Size(96, 88)
        Me.oPanelConditionButton.TabIndex = 24
        '
        'oAdd
        '
        Me.oAdd.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oAdd.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.RoundedFlat
        Me.oAdd.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oAdd.IsMouseDown = False
        Me.oAdd.Location = New System.Drawing.Point(8, 16)
        Me.oAdd.Name = "oAdd"
        Me.oAdd.PresentationStyle = QDiButtonCommand.Presentation.Text
        Me.oAdd.Size = New System.Drawing.Size(75, 23)
        Me.oAdd.TabIndex = 18
        Me.oAdd.Text = "Add"
        Me.oAdd.UseVisualStyle = True
        '
        'oPanelMiddle
        '
        Me.oPanelMiddle.Controls.Add(Me.oConditionLines)
        Me.oPanelMiddle.Controls.Add(Me.oPanelConditionsButtons)
        Me.oPanelMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelMiddle.Location = New System.Drawing.Point(0, 53)
        Me.oPanelMiddle.Name = "oPanelMiddle"
        Me.oPanelMiddle.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelMiddle.Size = New System.Drawing.Size(456, 207)
        Me.oPanelMiddle.TabIndex = 19
        '
        'oConditionLines
        '
        Me.oConditionLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oConditionLines.FullRowSelect = True
        Me.oConditionLines.HideSelection = False
        Me.oConditionLines.Location = New System.Drawing.Point(5, 0)
        Me.oConditionLines.MultiSelect = False
        Me.oConditionLines.Name = "oConditionLines"
        Me.oConditionLines.Size = New System.Drawing.Size(355, 207)
        Me.oConditionLines.TabIndex = 21
        Me.oConditionLines.UseCompatibleStateImageBehavior = False
        Me.oConditionLines.View = System.Windows.Forms.View.Details
        '
        'oPanelConditionsButtons
        '
        Me.oPanelConditionsButtons.Controls.Add(Me.oRemove)
        Me.oPanelConditionsButtons.Controls.Add(Me.oNew)
        Me.oPanelConditionsButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelConditionsButtons.Location = New System.Drawing.Point(360, 0)
        Me.oPanelConditionsButtons.Name = "oPanelConditionsButtons"
        Me.oPanelConditionsButtons.Size = New System.Drawing.Size(96, 207)
        Me.oPanelConditionsButtons.TabIndex = 23
        '
        'oRemove
        '
        Me.oRemove.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oRemove.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.RoundedFlat
        Me.oRemove.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oRemove.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oRemove.IsMouseDown = False
        Me.oRemove.Location = New System.Drawing.Point(8, 32)
        Me.oRemove.Name = "oRemove"
        Me.oRemove.PresentationStyle = QDiButtonCommand.Presentation.Text
        Me.oRemove.Size = New System.Drawing.Size(75, 23)
        Me.oRemove.TabIndex = 21
        Me.oRemove.Text = "Remove"
        Me.oRemove.UseVisualStyle = True
        '
        'oNew
        '
        Me.oNew.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oNew.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.RoundedFlat
        Me.oNew.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oNew.IsMouseDown = False
        Me.oNew.Location = New System.Drawing.Point(8, 0)
        Me.oNew.Name = "oNew"
        Me.oNew.PresentationStyle = QDiButtonCommand.Presentation.Text
        Me.oNew.Size = New System.Drawing.Size(75, 23)
        Me.oNew.TabIndex = 20
        Me.oNew.Text = "New"
        Me.oNew.UseVisualStyle = True
        '
        'oPanelTop
        '
        Me.oPanelTop.Controls.Add(Me.oConditionType)
        Me.oPanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPanelTop.Location = New System.Drawing.Point(0, 5)
        Me.oPanelTop.Name = "oPanelTop"
        Me.oPanelTop.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelTop.Size = New System.Drawing.Size(456, 48)
        Me.oPanelTop.TabIndex = 20
        Me.oPanelTop.Visible = False
        '
        'oConditionType
        '
        Me.oConditionType.Dock = System.Windows.Forms.DockStyle.Left
        Me.oConditionType.ErrorProvider = Nothing
        Me.oConditionType.GlobalDefault = Nothing
        Me.oConditionType.Location = New System.Drawing.Point(5, 5)
        Me.oConditionType.Name = "oConditionType"
        Me.oConditionType.PreventChangedEvent = False
        Me.oConditionType.Size = New System.Drawing.Size(192, 38)
        Me.oConditionType.TabIndex = 20
        Me.oConditionType.Text = "Condition Type"
        Me.oConditionType.WithDefault = False
        '
        'QDuCondition
        '
        Me.Controls.Add(Me.oPanelMiddle)
        Me.Controls.Add(Me.oPanelTop)
        Me.Controls.Add(Me.oPanelBottom)
        Me.Name = "QDuCondition"
        Me.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Size = New System.Drawing.Size(456, 348)
        CType(Me.oValueFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelBottom.ResumeLayout(False)
        Me.oPanelCondition.ResumeLayout(False)
        CType(Me.oStructure1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oStructure2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oValueTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelConditionButton.ResumeLayout(False)
        Me.oPanelMiddle.ResumeLayout(False)
        Me.oPanelConditionsButtons.ResumeLayout(False)
        Me.oPanelTop.ResumeLayout(False)
        CType(Me.oConditionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oAdd As QDiButtonCommand
    Friend WithEvents oNew As QDiButtonCommand
    Friend WithEvents oRemove As QDiButtonCommand
    Friend WithEvents oPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents oPanelMiddle As System.Windows.Forms.Panel
    Friend WithEvents oPanelTop As System.Windows.Forms.Panel
    Friend WithEvents oPanelConditionsButtons As System.Windows.Forms.Panel
    Friend WithEvents oPanelConditionButton As System.Windows.Forms.Panel
    Friend WithEvents oPanelCondition As System.Windows.Forms.Panel
    Friend WithEvents oValueFrom As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
    Friend WithEvents oValueTo As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
    Friend WithEvents oStructure1 As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oStructure2 As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oOperator As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oConditionType As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oConditionLines As System.Windows.Forms.ListView

End Class
