Partial Class SelUICtrlRangeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents grpRangeControls As System.Windows.Forms.GroupBox
    Friend WithEvents pCtrlHighValSelector As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpRangeControls = New System.Windows.Forms.GroupBox
        Me.pCtrlHighValSelector = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.pCtrlLowValSelector = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.cmbOperators = New System.Windows.Forms.ComboBox
        Me.grpRangeControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRangeControls
        '
        Me.grpRangeControls.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRangeControls.Controls.AddRange(New System.Windows.Forms.Control() {Me.pCtrlHighValSelector, Me.pCtrlLowValSelector, _
                                                                                  Me.cmbOperators})
        Me.grpRangeControls.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpRangeControls.Location = New System.Drawing.Point(0, 0)
        Me.grpRangeControls.Name = "grpRangeControls"
        Me.grpRangeControls.Size = New System.Drawing.Size(150, 150)
        Me.grpRangeControls.TabIndex = 1
        Me.grpRangeControls.TabStop = False
        '
        'pCtrlHighValSelector
        '
        Me.pCtrlHighValSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pCtrlHighValSelector.IsEditable = True
        Me.pCtrlHighValSelector.Location = New System.Drawing.Point(8, 88)
        Me.pCtrlHighValSelector.Name = "pCtrlHighValSelector"
        Me.pCtrlHighValSelector.Selections = Nothing
        Me.pCtrlHighValSelector.SelectorContext = Nothing
        Me.pCtrlHighValSelector.Size = New System.Drawing.Size(134, 21)
        Me.pCtrlHighValSelector.TabIndex = 3
        '
        'pCtrlLowValSelector
        '
        Me.pCtrlLowValSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pCtrlLowValSelector.IsEditable = True
        Me.pCtrlLowValSelector.Location = New System.Drawing.Point(8, 64)
        Me.pCtrlLowValSelector.Name = "pCtrlLowValSelector"
        Me.pCtrlLowValSelector.Selections = Nothing
        Me.pCtrlLowValSelector.SelectorContext = Nothing
        Me.pCtrlLowValSelector.Size = New System.Drawing.Size(134, 21)
        Me.pCtrlLowValSelector.TabIndex = 2
        '
        'cmbOperators
        '
        Me.cmbOperators.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOperators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperators.Items.AddRange(New Object() {"Equal To", "Between"})
        Me.cmbOperators.Location = New System.Drawing.Point(8, 40)
        Me.cmbOperators.Name = "cmbOperators"
        Me.cmbOperators.Size = New System.Drawing.Size(134, 21)
        Me.cmbOperators.TabIndex = 1
        '
        'SelUICtrlRangeView
        '
        Me.Controls.Add(Me.grpRangeControls)
        Me.Name = "SelUICtrlRangeView"
        Me.grpRangeControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbOperators As System.Windows.Forms.ComboBox
    Friend WithEvents pCtrlLowValSelector As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox

End Class
