Imports dramevel.bi.et.common

Partial Friend Class QDuPropItemComboBoxKeyed
    Inherits QDuPropItemComboBoxVariable

    Private Sub InitializeComponent()
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'QDuPropItemComboBoxKeyed
        '
        Me.Controls.SetChildIndex(Me.oDefault, 0)
        Me.Controls.SetChildIndex(Me.oLabel, 0)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
