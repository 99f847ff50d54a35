Partial Class QDuPropItemRadioButton
    Inherits QueryDesigner.QDuPropItemBase

    'Clients must override to dispose of the control's
    'underlying system resources.  This method should
    'be called by the user-defined Overloaded method inside
    'of the Form.
    Protected Overloads Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oRadioButton2 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton3 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton4 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton5 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton6 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton7 As QueryDesigner.QDiRadioButton
    Friend WithEvents oRadioButton8 As QueryDesigner.QDiRadioButton
    Friend WithEvents oClientPanel As QueryDesigner.QDiPanel
    Friend WithEvents oLayoutHorizontal As QueryDesigner.QDdLayoutProperty
    Friend WithEvents oRaidoButton1 As QueryDesigner.QDiRadioButton

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oRaidoButton1 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton2 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton3 = New QueryDesigner.QDiRadioButton()
        Me.oClientPanel = New QueryDesigner.QDiPanel()
        Me.oRadioButton4 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton5 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton6 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton7 = New QueryDesigner.QDiRadioButton()
        Me.oRadioButton8 = New QueryDesigner.QDiRadioButton()
        Me.oLayoutHorizontal = New QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRaidoButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oClientPanel.SuspendLayout()
        CType(Me.oRadioButton4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioButton8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLabel
        '
        Me.oLabel.BackColor = System.Drawing.Color.Transparent
        Me.oLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.oLabel.Size = New System.Drawing.Size(212, 13)
        '
        'oDefault
        '
        Me.oDefault.BackColor = System.Drawing.Color.Transparent
        Me.oDefault.Size = New System.Drawing.Size(146, 18)
        Me.oDefault.UseVisualStyleBackColor = False
        '
        'oRaidoButton1
        '
        Me.oRaidoButton1.AutoHeight = True
        Me.oRaidoButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRaidoButton1.Location = New System.Drawing.Point(0, 0)
        Me.oRaidoButton1.Name = "oRaidoButton1"
        Me.oRaidoButton1.Size = New System.Drawing.Size(212, 4)
        Me.oRaidoButton1.TabIndex = 0
        Me.oRaidoButton1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRaidoButton1.ThemesEnabled = False
        '
        'oRadioButton2
        '
        Me.oRadioButton2.AutoHeight = True
        Me.oRadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton2.Location = New System.Drawing.Point(0, 4)
        Me.oRadioButton2.Name = "oRadioButton2"
        Me.oRadioButton2.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton2.TabIndex = 5
        Me.oRadioButton2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton2.ThemesEnabled = False
        Me.oRadioButton2.Visible = False
        '
        'oRadioButton3
        '
        Me.oRadioButton3.AutoHeight = True
        Me.oRadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton3.Location = New System.Drawing.Point(0, 21)
        Me.oRadioButton3.Name = "oRadioButton3"
        Me.oRadioButton3.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton3.TabIndex = 6
        Me.oRadioButton3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton3.ThemesEnabled = False
        Me.oRadioButton3.Visible = False
        '
        'oClientPanel
        '
        Me.oClientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.oClientPanel.Controls.Add(Me.oRaidoButton1)
        Me.oClientPanel.Controls.Add(Me.oRadioButton2)
        Me.oClientPanel.Controls.Add(Me.oRadioButton3)
        Me.oClientPanel.Controls.Add(Me.oRadioButton4)
        Me.oClientPanel.Controls.Add(Me.oRadioButton5)
        Me.oClientPanel.Controls.Add(Me.oRadioButton6)
        Me.oClientPanel.Controls.Add(Me.oRadioButton7)
        Me.oClientPanel.Controls.Add(Me.oRadioButton8)
        Me.oClientPanel.Location = New System.Drawing.Point(2, 13)
        Me.oClientPanel.Name = "oClientPanel"
        Me.oClientPanel.Size = New System.Drawing.Size(212, 123)
        Me.oClientPanel.TabIndex = 7
        '
        'oRadioButton4
        '
        Me.oRadioButton4.AutoHeight = True
        Me.oRadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton4.Location = New System.Drawing.Point(0, 38)
        Me.oRadioButton4.Name = "oRadioButton4"
        Me.oRadioButton4.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton4.TabIndex = 7
        Me.oRadioButton4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton4.ThemesEnabled = False
        Me.oRadioButton4.Visible = False
        '
        'oRadioButton5
        '
        Me.oRadioButton5.AutoHeight = True
        Me.oRadioButton5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton5.Location = New System.Drawing.Point(0, 55)
        Me.oRadioButton5.Name = "oRadioButton5"
        Me.oRadioButton5.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton5.TabIndex = 8
        Me.oRadioButton5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton5.ThemesEnabled = False
        Me.oRadioButton5.Visible = False
        '
        'oRadioButton6
        '
        Me.oRadioButton6.AutoHeight = True
        Me.oRadioButton6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton6.Location = New System.Drawing.Point(0, 72)
        Me.oRadioButton6.Name = "oRadioButton6"
        Me.oRadioButton6.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton6.TabIndex = 9
        Me.oRadioButton6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton6.ThemesEnabled = False
        Me.oRadioButton6.Visible = False
        '
        'oRadioButton7
        '
        Me.oRadioButton7.AutoHeight = True
        Me.oRadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton7.Location = New System.Drawing.Point(0, 89)
        Me.oRadioButton7.Name = "oRadioButton7"
        Me.oRadioButton7.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton7.TabIndex = 10
        Me.oRadioButton7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton7.ThemesEnabled = False
        Me.oRadioButton7.Visible = False
        '
        'oRadioButton8
        '
        Me.oRadioButton8.AutoHeight = True
        Me.oRadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oRadioButton8.Location = New System.Drawing.Point(0, 106)
        Me.oRadioButton8.Name = "oRadioButton8"
        Me.oRadioButton8.Size = New System.Drawing.Size(212, 4)
        Me.oRadioButton8.TabIndex = 11
        Me.oRadioButton8.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oRadioButton8.ThemesEnabled = False
        Me.oRadioButton8.Visible = False
        '
        'oLayoutHorizontal
        '
        Me.oLayoutHorizontal.ItemSpace = 0
        Me.oLayoutHorizontal.LayoutContainer = Me.oClientPanel
        '
        'QDuPropItemRadioButton
        '
        Me.Controls.Add(Me.oClientPanel)
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.Size = New System.Drawing.Size(216, 166)
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        Me.Controls.SetChildIndex(Me.oClientPanel, 0)
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRaidoButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oClientPanel.ResumeLayout(False)
        CType(Me.oRadioButton4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioButton8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
