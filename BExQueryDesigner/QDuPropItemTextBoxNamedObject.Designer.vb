Partial Class QDuPropItemTextBoxNamedObject

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oEdit
        '
        Me.oEdit.Size = New System.Drawing.Size(183, 20)
        '
        'oLabel
        '
        Me.oLabel.Location = New System.Drawing.Point(0, 0)
        Me.oLabel.Size = New System.Drawing.Size(216, 13)
        '
        'oDefault
        '
        Me.oDefault.Location = New System.Drawing.Point(0, 37)
        Me.oDefault.Size = New System.Drawing.Size(146, 18)
        '
        'QDuPropItemTextBoxNamedObject
        '
        Me.Size = New System.Drawing.Size(216, 55)
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
