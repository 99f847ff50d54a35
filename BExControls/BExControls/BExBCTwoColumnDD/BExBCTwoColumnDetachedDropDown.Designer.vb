Namespace BExControls.BExBCTwoColumnDD
    Partial Class BExBCTwoColumnDetachedDropDown
        Inherits System.Windows.Forms.UserControl

        ' Clean up any resources being used.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        Private WithEvents mInnerComboBox As InnerCB

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.mInnerComboBox = New InnerCB(Me)
            Me.SuspendLayout()
            '
            'mInnerComboBox
            '
            Me.mInnerComboBox.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Bottom Or _
                            AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
            Me.mInnerComboBox.Location = New System.Drawing.Point(0, 0)
            Me.mInnerComboBox.Name = "mInnerComboBox"
            Me.mInnerComboBox.Size = New System.Drawing.Size(175, 21)
            Me.mInnerComboBox.TabIndex = 0
            Me.mInnerComboBox.Text = "ComboBox1"
            '
            'UCDD
            '
            Me.Controls.Add(Me.mInnerComboBox)
            Me.Name = "UCDD"
            Me.Size = New System.Drawing.Size(175, 121)
            Me.ResumeLayout(False)
        End Sub
    End Class
End Namespace
