Partial Friend Class QDuExceptionCellRestriction
    Inherits System.Windows.Forms.UserControl

#Region "Designer Generated"
#Region "Declarations"
    Friend WithEvents oPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents oPanelRestriction As System.Windows.Forms.Panel
    Friend WithEvents oValue As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
    Friend WithEvents oOperator As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oCharacteristic As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oPanelRestrictionButton As System.Windows.Forms.Panel
    Friend WithEvents oAdd As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oPanelMiddle As System.Windows.Forms.Panel
    Friend WithEvents oRestrictions As System.Windows.Forms.ListView
    Friend WithEvents oPanelRestrictionsButtons As System.Windows.Forms.Panel
    Friend WithEvents oRemove As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oNew As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oHeaderCharacteristic As System.Windows.Forms.ColumnHeader
    Friend WithEvents oHeaderOperator As System.Windows.Forms.ColumnHeader
    Friend WithEvents oHeaderValue As System.Windows.Forms.ColumnHeader
#End Region 'Declarations'

#Region "Methods"
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oPanelBottom = New System.Windows.Forms.Panel
        Me.oPanelRestriction = New System.Windows.Forms.Panel
        Me.oValue = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
        Me.oOperator = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oCharacteristic = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oPanelRestrictionButton = New System.Windows.Forms.Panel
        Me.oAdd = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oPanelMiddle = New System.Windows.Forms.Panel
        Me.oRestrictions = New System.Windows.Forms.ListView
        Me.oHeaderCharacteristic = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.oHeaderOperator = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.oHeaderValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.oPanelRestrictionsButtons = New System.Windows.Forms.Panel
        Me.oRemove = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oNew = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oPanelBottom.SuspendLayout()
        Me.oPanelRestriction.SuspendLayout()
        CType(Me.oValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCharacteristic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelRestrictionButton.SuspendLayout()
        Me.oPanelMiddle.SuspendLayout()
        Me.oPanelRestrictionsButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'oPanelBottom
        '
        Me.oPanelBottom.Controls.Add(Me.oPanelRestriction)
        Me.oPanelBottom.Controls.Add(Me.oPanelRestrictionButton)
        Me.oPanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oPanelBottom.Location = New System.Drawing.Point(0, 292)
        Me.oPanelBottom.Name = "oPanelBottom"
        Me.oPanelBottom.Size = New System.Drawing.Size(456, 56)
        Me.oPanelBottom.TabIndex = 22
        '
        'oPanelRestriction
        '
        Me.oPanelRestriction.Controls.Add(Me.oValue)
        Me.oPanelRestriction.Controls.Add(Me.oOperator)
        Me.oPanelRestriction.Controls.Add(Me.oCharacteristic)
        Me.oPanelRestriction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelRestriction.Location = New System.Drawing.Point(0, 0)
        Me.oPanelRestriction.Name = "oPanelRestriction"
        Me.oPanelRestriction.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelRestriction.Size = New System.Drawing.Size(360, 56)
        Me.oPanelRestriction.TabIndex = 25
        '
        'oValue
        '
        Me.oValue.CheckInteger = False
        Me.oValue.CheckTechnicalName = False
        Me.oValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.oValue.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oValue.EditText = ""
        Me.oValue.Enabled = False
        Me.oValue.ErrorProvider = Nothing
        Me.oValue.GlobalDefault = Nothing
        Me.oValue.IsConstant = False
        Me.oValue.IsNumber = False
        Me.oValue.Location = New System.Drawing.Point(184, 5)
        Me.oValue.Name = "oValue"
        Me.oValue.PreventChangedEvent = False
        Me.oValue.Size = New System.Drawing.Size(88, 46)
        Me.oValue.TabIndex = 17
        Me.oValue.Text = "Value"
        Me.oValue.ToUpper = True
        Me.oValue.Value = Nothing
        Me.oValue.WithDefault = False
        Me.oValue.WithF4 = True
        Me.oValue.WithVariables = False
        '
        'oOperator
        '
        Me.oOperator.Dock = System.Windows.Forms.DockStyle.Left
        Me.oOperator.ErrorProvider = Nothing
        Me.oOperator.GlobalDefault = Nothing
        Me.oOperator.Location = New System.Drawing.Point(101, 5)
        Me.oOperator.Name = "oOperator"
        Me.oOperator.PreventChangedEvent = False
        Me.oOperator.Size = New System.Drawing.Size(83, 46)
        Me.oOperator.TabIndex = 21
        Me.oOperator.Text = "Operator"
        Me.oOperator.WithDefault = False
        '
        'oCharacteristic
        '
        Me.oCharacteristic.Dock = System.Windows.Forms.DockStyle.Left
        Me.oCharacteristic.ErrorProvider = Nothing
        Me.oCharacteristic.GlobalDefault = Nothing
        Me.oCharacteristic.Location = New System.Drawing.Point(5, 5)
        Me.oCharacteristic.Name = "oCharacteristic"
        Me.oCharacteristic.PreventChangedEvent = False
        Me.oCharacteristic.Size = New System.Drawing.Size(96, 46)
        Me.oCharacteristic.TabIndex = 20
        Me.oCharacteristic.Text = "Characteristic"
        Me.oCharacteristic.WithDefault = False
        '
        'oPanelRestrictionButton
        '
        Me.oPanelRestrictionButton.Controls.Add(Me.oAdd)
        Me.oPanelRestrictionButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelRestrictionButton.Location = New System.Drawing.Point(360, 0)
        Me.oPanelRestrictionButton.Name = "oPanelRestrictionButton"
        Me.oPanelRestrictionButton.Size = New System.Drawing.Size(96, 56)
        Me.oPanelRestrictionButton.TabIndex = 24
        '
        'oAdd
        '
        Me.oAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.oAdd.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oAdd.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oAdd.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oAdd.IsMouseDown = False
        Me.oAdd.Location = New System.Drawing.Point(8, 24)
        Me.oAdd.Name = "oAdd"
        Me.oAdd.PresentationStyle = QDiButtonCommand.Presentation.Text
        Me.oAdd.Size = New System.Drawing.Size(75, 23)
        Me.oAdd.TabIndex = 18
        Me.oAdd.Text = "Add"
        Me.oAdd.UseVisualStyle = True
        '
        'oPanelMiddle
        '
        Me.oPanelMiddle.Controls.Add(Me.oRestrictions)
        Me.oPanelMiddle.Controls.Add(Me.oPanelRestrictionsButtons)
        Me.oPanelMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelMiddle.Location = New System.Drawing.Point(0, 5)
        Me.oPanelMiddle.Name = "oPanelMiddle"
        Me.oPanelMiddle.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelMiddle.Size = New System.Drawing.Size(456, 287)
        Me.oPanelMiddle.TabIndex = 23
        '
        'oRestrictions
        '
        Me.oRestrictions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.oHeaderCharacteristic, Me.oHeaderOperator, Me.oHeaderValue})
        Me.oRestrictions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oRestrictions.FullRowSelect = True
        Me.oRestrictions.HideSelection = False
        Me.oRestrictions.Location = New System.Drawing.Point(5, 0)
        Me.oRestrictions.MultiSelect = False
        Me.oRestrictions.Name = "oRestrictions"
        Me.oRestrictions.Size = New System.Drawing.Size(355, 287)
        Me.oRestrictions.TabIndex = 0
        Me.oRestrictions.UseCompatibleStateImageBehavior = False
        Me.oRestrictions.View = System.Windows.Forms.View.Details
        '
        'oHeaderCharacteristic
        '
        Me.oHeaderCharacteristic.Text = "Characteristic"
        Me.oHeaderCharacteristic.Width = 80
        '
        'oHeaderOperator
        '
        Me.oHeaderOperator.Text = "Operator"
        '
        'oHeaderValue
        '
        Me.oHeaderValue.Text = "Value"
        '
        'oPanelRestrictionsButtons
        '
        Me.oPanelRestrictionsButtons.Controls.Add(Me.oRemove)
        Me.oPanelRestrictionsButtons.Controls.Add(Me.oNew)
        Me.oPanelRestrictionsButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelRestrictionsButtons.Location = New System.Drawing.Point(360, 0)
        Me.oPanelRestrictionsButtons.Name = "oPanelRestrictionsButtons"
        Me.oPanelRestrictionsButtons.Size = New System.Drawing.Size(96, 287)
        Me.oPanelRestrictionsButtons.TabIndex = 23
        '
        'oRemove
        '
        Me.oRemove.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oRemove.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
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
        Me.oNew.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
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
        'QDuExceptionCellRestriction
        '
        Me.Controls.Add(Me.oPanelMiddle)
        Me.Controls.Add(Me.oPanelBottom)
        Me.Name = "QDuExceptionCellRestriction"
        Me.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Size = New System.Drawing.Size(456, 348)
        Me.oPanelBottom.ResumeLayout(False)
        Me.oPanelRestriction.ResumeLayout(False)
        CType(Me.oValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCharacteristic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelRestrictionButton.ResumeLayout(False)
        Me.oPanelMiddle.ResumeLayout(False)
        Me.oPanelRestrictionsButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region 'Methods'
#End Region 'Designer Generated'

End Class
