Partial Class QDuExceptionValue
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

    Friend WithEvents oPanelMiddle As System.Windows.Forms.Panel
    Friend WithEvents oPanelAlertLevelsButtons As System.Windows.Forms.Panel
    Friend WithEvents oRemove As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oNew As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oAlertLevels As System.Windows.Forms.ListView
    Friend WithEvents oPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents oPanelAlertLevelButton As System.Windows.Forms.Panel
    Friend WithEvents oAdd As dramevel.bi.et.QueryDesigner.QDiButtonCommand
    Friend WithEvents oPanelAlertLevel As System.Windows.Forms.Panel
    Friend WithEvents oLevel As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oValueFrom As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
    Friend WithEvents oValueTo As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
    Friend WithEvents oHeaderFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents oHeaderTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents oHeaderLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents oOperator As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oHeaderOperator As System.Windows.Forms.ColumnHeader
    Friend WithEvents oExceptionType As dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
    Friend WithEvents oPanelTop As System.Windows.Forms.Panel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oPanelMiddle = New System.Windows.Forms.Panel
        Me.oAlertLevels = New System.Windows.Forms.ListView
        Me.oHeaderLevel = New System.Windows.Forms.ColumnHeader
        Me.oHeaderOperator = New System.Windows.Forms.ColumnHeader
        Me.oHeaderFrom = New System.Windows.Forms.ColumnHeader
        Me.oHeaderTo = New System.Windows.Forms.ColumnHeader
        Me.oPanelAlertLevelsButtons = New System.Windows.Forms.Panel
        Me.oRemove = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oNew = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oPanelBottom = New System.Windows.Forms.Panel
        Me.oPanelAlertLevel = New System.Windows.Forms.Panel
        Me.oValueTo = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
        Me.oValueFrom = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxNamedObject
        Me.oOperator = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oLevel = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oPanelAlertLevelButton = New System.Windows.Forms.Panel
        Me.oAdd = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oExceptionType = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oPanelTop = New System.Windows.Forms.Panel
        Me.oPanelMiddle.SuspendLayout()
        Me.oPanelAlertLevelsButtons.SuspendLayout()
        Me.oPanelBottom.SuspendLayout()
        Me.oPanelAlertLevel.SuspendLayout()
        CType(Me.oValueTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oValueFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelAlertLevelButton.SuspendLayout()
        CType(Me.oExceptionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'oPanelMiddle
        '
        Me.oPanelMiddle.Controls.Add(Me.oAlertLevels)
        Me.oPanelMiddle.Controls.Add(Me.oPanelAlertLevelsButtons)
        Me.oPanelMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelMiddle.Location = New System.Drawing.Point(0, 53)
        Me.oPanelMiddle.Name = "oPanelMiddle"
        Me.oPanelMiddle.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelMiddle.Size = New System.Drawing.Size(456, 207)
        Me.oPanelMiddle.TabIndex = 22
        '
        'oAlertLevels
        '
        Me.oAlertLevels.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.oHeaderLevel, Me.oHeaderOperator, Me.oHeaderFrom, Me.oHeaderTo})
        Me.oAlertLevels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oAlertLevels.FullRowSelect = True
        Me.oAlertLevels.HideSelection = False
        Me.oAlertLevels.Location = New System.Drawing.Point(5, 0)
        Me.oAlertLevels.MultiSelect = False
        Me.oAlertLevels.Name = "oAlertLevels"
        Me.oAlertLevels.Size = New System.Drawing.Size(355, 207)
        Me.oAlertLevels.TabIndex = 0
        Me.oAlertLevels.UseCompatibleStateImageBehavior = False
        Me.oAlertLevels.View = System.Windows.Forms.View.Details
        '
        'oHeaderLevel
        '
        Me.oHeaderLevel.Text = "Alert Level"
        '
        'oHeaderOperator
        '
        Me.oHeaderOperator.Text = "Operator"
        '
        'oHeaderFrom
        '
        Me.oHeaderFrom.Text = "From"
        '
        'oHeaderTo
        '
        Me.oHeaderTo.Text = "To"
        '
        'oPanelAlertLevelsButtons
        '
        Me.oPanelAlertLevelsButtons.Controls.Add(Me.oRemove)
        Me.oPanelAlertLevelsButtons.Controls.Add(Me.oNew)
        Me.oPanelAlertLevelsButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelAlertLevelsButtons.Location = New System.Drawing.Point(360, 0)
        Me.oPanelAlertLevelsButtons.Name = "oPanelAlertLevelsButtons"
        Me.oPanelAlertLevelsButtons.Size = New System.Drawing.Size(96, 207)
        Me.oPanelAlertLevelsButtons.TabIndex = 23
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
        Me.oRemove.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Text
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
        Me.oNew.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Text
        Me.oNew.Size = New System.Drawing.Size(75, 23)
        Me.oNew.TabIndex = 20
        Me.oNew.Text = "New"
        Me.oNew.UseVisualStyle = True
        '
        'oPanelBottom
        '
        Me.oPanelBottom.Controls.Add(Me.oPanelAlertLevel)
        Me.oPanelBottom.Controls.Add(Me.oPanelAlertLevelButton)
        Me.oPanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oPanelBottom.Location = New System.Drawing.Point(0, 260)
        Me.oPanelBottom.Name = "oPanelBottom"
        Me.oPanelBottom.Size = New System.Drawing.Size(456, 88)
        Me.oPanelBottom.TabIndex = 21
        '
        'oPanelAlertLevel
        '
        Me.oPanelAlertLevel.Controls.Add(Me.oValueTo)
        Me.oPanelAlertLevel.Controls.Add(Me.oValueFrom)
        Me.oPanelAlertLevel.Controls.Add(Me.oOperator)
        Me.oPanelAlertLevel.Controls.Add(Me.oLevel)
        Me.oPanelAlertLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelAlertLevel.Location = New System.Drawing.Point(0, 0)
        Me.oPanelAlertLevel.Name = "oPanelAlertLevel"
        Me.oPanelAlertLevel.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.oPanelAlertLevel.Size = New System.Drawing.Size(360, 88)
        Me.oPanelAlertLevel.TabIndex = 25
        '
        'oValueTo
        '
        Me.oValueTo.CheckInteger = False
        Me.oValueTo.CheckTechnicalName = False
        Me.oValueTo.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oValueTo.EditText = ""
        Me.oValueTo.Enabled = False
        Me.oValueTo.ErrorProvider = Nothing
        Me.oValueTo.GlobalDefault = Nothing
        Me.oValueTo.IsConstant = False
        Me.oValueTo.IsNumber = False
        Me.oValueTo.Location = New System.Drawing.Point(256, 40)
        Me.oValueTo.MaxTextLength = 30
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
        'oValueFrom
        '
        Me.oValueFrom.CheckInteger = False
        Me.oValueFrom.CheckTechnicalName = False
        Me.oValueFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.oValueFrom.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oValueFrom.EditText = ""
        Me.oValueFrom.Enabled = False
        Me.oValueFrom.ErrorProvider = Nothing
        Me.oValueFrom.GlobalDefault = Nothing
        Me.oValueFrom.IsConstant = False
        Me.oValueFrom.IsNumber = False
        Me.oValueFrom.Location = New System.Drawing.Point(184, 0)
        Me.oValueFrom.MaxTextLength = 30
        Me.oValueFrom.Name = "oValueFrom"
        Me.oValueFrom.PreventChangedEvent = False
        Me.oValueFrom.Size = New System.Drawing.Size(88, 88)
        Me.oValueFrom.TabIndex = 17
        Me.oValueFrom.Text = "Value from"
        Me.oValueFrom.ToUpper = True
        Me.oValueFrom.Value = Nothing
        Me.oValueFrom.WithDefault = False
        Me.oValueFrom.WithF4 = True
        Me.oValueFrom.WithVariables = False
        '
        'oOperator
        '
        Me.oOperator.Dock = System.Windows.Forms.DockStyle.Left
        Me.oOperator.ErrorProvider = Nothing
        Me.oOperator.GlobalDefault = Nothing
        Me.oOperator.Location = New System.Drawing.Point(101, 0)
        Me.oOperator.Name = "oOperator"
        Me.oOperator.PreventChangedEvent = False
        Me.oOperator.Size = New System.Drawing.Size(83, 88)
        Me.oOperator.TabIndex = 21
        Me.oOperator.Text = "Operator"
        Me.oOperator.WithDefault = False
        '
        'oLevel
        '
        Me.oLevel.Dock = System.Windows.Forms.DockStyle.Left
        Me.oLevel.ErrorProvider = Nothing
        Me.oLevel.GlobalDefault = Nothing
        Me.oLevel.Location = New System.Drawing.Point(5, 0)
        Me.oLevel.Name = "oLevel"
        Me.oLevel.PreventChangedEvent = False
        Me.oLevel.Size = New System.Drawing.Size(96, 88)
        Me.oLevel.TabIndex = 20
        Me.oLevel.Text = "AlertLevel"
        Me.oLevel.WithDefault = False
        '
        'oPanelAlertLevelButton
        '
        Me.oPanelAlertLevelButton.Controls.Add(Me.oAdd)
        Me.oPanelAlertLevelButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelAlertLevelButton.Location = New System.Drawing.Point(360, 0)
        Me.oPanelAlertLevelButton.Name = "oPanelAlertLevelButton"
        Me.oPanelAlertLevelButton.Size = New System.Drawing.Size(96, 88)
        Me.oPanelAlertLevelButton.TabIndex = 24
        '
        'oAdd
        '
        Me.oAdd.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oAdd.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oAdd.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oAdd.IsMouseDown = False
        Me.oAdd.Location = New System.Drawing.Point(8, 16)
        Me.oAdd.Name = "oAdd"
        Me.oAdd.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Text
        Me.oAdd.Size = New System.Drawing.Size(75, 23)
        Me.oAdd.TabIndex = 18
        Me.oAdd.Text = "Add"
        Me.oAdd.UseVisualStyle = True
        '
        'oExceptionType
        '
        Me.oExceptionType.Dock = System.Windows.Forms.DockStyle.Left
        Me.oExceptionType.ErrorProvider = Nothing
        Me.oExceptionType.GlobalDefault = Nothing
        Me.oExceptionType.Location = New System.Drawing.Point(5, 5)
        Me.oExceptionType.Name = "oExceptionType"
        Me.oExceptionType.PreventChangedEvent = False
        Me.oExceptionType.Size = New System.Drawing.Size(192, 38)
        Me.oExceptionType.TabIndex = 20
        Me.oExceptionType.Text = "Type of Exception"
        Me.oExceptionType.WithDefault = False
        '
        'oPanelTop
        '
        Me.oPanelTop.Controls.Add(Me.oExceptionType)
        Me.oPanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPanelTop.Location = New System.Drawing.Point(0, 5)
        Me.oPanelTop.Name = "oPanelTop"
        Me.oPanelTop.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelTop.Size = New System.Drawing.Size(456, 48)
        Me.oPanelTop.TabIndex = 23
        Me.oPanelTop.Visible = False
        '
        'QDuExceptionValue
        '
        Me.Controls.Add(Me.oPanelMiddle)
        Me.Controls.Add(Me.oPanelTop)
        Me.Controls.Add(Me.oPanelBottom)
        Me.Name = "QDuExceptionValue"
        Me.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Size = New System.Drawing.Size(456, 348)
        Me.oPanelMiddle.ResumeLayout(False)
        Me.oPanelAlertLevelsButtons.ResumeLayout(False)
        Me.oPanelBottom.ResumeLayout(False)
        Me.oPanelAlertLevel.ResumeLayout(False)
        CType(Me.oValueTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oValueFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oOperator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelAlertLevelButton.ResumeLayout(False)
        CType(Me.oExceptionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
