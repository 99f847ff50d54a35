Partial Class QDuPropItemTextBoxEdit

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'oDefault
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        'oLabel
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
