Imports dramevel.bi.et.common

Partial Friend Class QDuPropItemComboBox
    Inherits QDuPropItemBase

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oClientPanel = New QDiPanel
        Me.oButtonVariable = New QDuButtonVariable
        Me.oDropDown = New QDiComboBox
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oClientPanel.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLabel
        '
        Me.oLabel.BackColor = System.Drawing.Color.Transparent
        Me.oLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.oLabel.Size = New System.Drawing.Size(217, 15)
        '
        'oDefault
        '
        Me.oDefault.BackColor = System.Drawing.Color.Transparent
        Me.oDefault.UseVisualStyleBackColor = False
        '
        'oClientPanel
        '
        Me.oClientPanel.Controls.Add(Me.oButtonVariable)
        Me.oClientPanel.Controls.Add(Me.oDropDown)
        Me.oClientPanel.Location = New System.Drawing.Point(0, 15)
        Me.oClientPanel.Name = "oClientPanel"
        Me.oClientPanel.Size = New System.Drawing.Size(216, 21)
        Me.oClientPanel.TabIndex = 6
        '
        'oButtonVariable
        '
        Me.oButtonVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oButtonVariable.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oButtonVariable.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonVariable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oButtonVariable.IsMouseDown = False
        Me.oButtonVariable.Location = New System.Drawing.Point(184, 0)
        Me.oButtonVariable.Name = "oButtonVariable"
        Me.oButtonVariable.TabIndex = 6
        Me.oButtonVariable.Visible = False
        '
        'oDropDown
        '
        Me.oDropDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.oDropDown.Location = New System.Drawing.Point(0, 0)
        Me.oDropDown.Name = "oDropDown"
        Me.oDropDown.SelectedItemKey = Nothing
        Me.oDropDown.Size = New System.Drawing.Size(184, 21)
        Me.oDropDown.TabIndex = 4
        '
        'QDuPropItemComboBox
        '
        Me.Controls.Add(Me.oClientPanel)
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.Size = New System.Drawing.Size(216, 53)
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        Me.Controls.SetChildIndex(Me.oClientPanel, 0)
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oClientPanel.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oClientPanel As QDiPanel
    Friend WithEvents oDropDown As QDiComboBox
    Friend WithEvents oButtonVariable As QDuButtonVariable
End Class
