Imports dramevel.bi.et.common

Partial Friend Class QDuPropItemCheckBox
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

    Friend WithEvents oCheckbox As QDiCheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oCheckbox = New QDiCheckBox
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLabel
        '
        Me.oLabel.BackColor = System.Drawing.Color.Transparent
        Me.oLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.oLabel.Size = New System.Drawing.Size(216, 13)
        '
        'oDefault
        '
        Me.oDefault.BackColor = System.Drawing.Color.Transparent
        Me.oDefault.Size = New System.Drawing.Size(146, 18)
        Me.oDefault.UseVisualStyleBackColor = False
        '
        'oCheckbox
        '
        Me.oCheckbox.AutoHeight = True
        Me.oCheckbox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oCheckbox.Location = New System.Drawing.Point(17, 52)
        Me.oCheckbox.Name = "oCheckbox"
        Me.oCheckbox.Size = New System.Drawing.Size(104, 4)
        Me.oCheckbox.TabIndex = 0
        Me.oCheckbox.ThemesEnabled = True
        '
        'QDuPropItemCheckBox
        '
        Me.Controls.Add(Me.oCheckbox)
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.Size = New System.Drawing.Size(216, 30)
        Me.Controls.SetChildIndex(Me.oCheckbox, 0)
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
