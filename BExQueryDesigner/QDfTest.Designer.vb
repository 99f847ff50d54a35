Partial Class QDfTest
    Inherits QDfForm

    'Overrides dispose so that we release resource properly (clean up)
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As QDiCheckBox
    Friend WithEvents oProp As QDuPropPageQuery
    Friend WithEvents QDiButtonTwoState1 As QDuButtonVariable
    Friend WithEvents ButtonAdv1 As Syncfusion.Windows.Forms.ButtonAdv
    Friend WithEvents oGrid As System.Windows.Forms.PropertyGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.oProp = New dramevel.bi.et.QueryDesigner.QDuPropPageQuery
        Me.CheckBox1 = New dramevel.bi.et.QueryDesigner.QDiCheckBox
        Me.oGrid = New System.Windows.Forms.PropertyGrid
        CType(Me.oProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(408, 493)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "OK"
        '
        'oProp
        '
        Me.oProp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oProp.CommandContext = Nothing
        Me.oProp.Location = New System.Drawing.Point(0, 120)
        Me.oProp.Name = "oProp"
        Me.oProp.Size = New System.Drawing.Size(488, 368)
        Me.oProp.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(0, 504)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(152, 17)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "WithTechName"
        Me.CheckBox1.ThemesEnabled = False
        '
        'oGrid
        '
        Me.oGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGrid.CommandsVisibleIfAvailable = True
        Me.oGrid.LargeButtons = False
        Me.oGrid.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.oGrid.Location = New System.Drawing.Point(0, 0)
        Me.oGrid.Name = "oGrid"
        Me.oGrid.Size = New System.Drawing.Size(488, 112)
        Me.oGrid.TabIndex = 14
        Me.oGrid.Text = "PropertyGrid1"
        Me.oGrid.ViewBackColor = System.Drawing.SystemColors.Window
        Me.oGrid.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'QDfTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 523)
        Me.Controls.Add(Me.oGrid)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.oProp)
        Me.Controls.Add(Me.Button1)
        Me.Name = "QDfTest"
        Me.Text = "QDfTest"
        CType(Me.oProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
