Option Strict On
Option Explicit On

Partial Class OSCtrlSearchOption
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (Me.components) Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbxAttribute = New System.Windows.Forms.ComboBox
        Me.edtText = New System.Windows.Forms.TextBox
        Me.btnValueHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cbxAttribute
        '
        Me.cbxAttribute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAttribute.Location = New System.Drawing.Point(0, 0)
        Me.cbxAttribute.Name = "cbxAttribute"
        Me.cbxAttribute.Size = New System.Drawing.Size(160, 21)
        Me.cbxAttribute.TabIndex = 0
        '
        'edtText
        '
        Me.edtText.Location = New System.Drawing.Point(168, 0)
        Me.edtText.Name = "edtText"
        Me.edtText.TabIndex = 2
        Me.edtText.Text = ""
        '
        'btnValueHelp
        '
        Me.btnValueHelp.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnValueHelp.Location = New System.Drawing.Point(276, 0)
        Me.btnValueHelp.Name = "btnValueHelp"
        Me.btnValueHelp.Size = New System.Drawing.Size(21, 21)
        Me.btnValueHelp.TabIndex = 3
        '
        'OSCtrlSearchOption
        '
        Me.Controls.Add(Me.btnValueHelp)
        Me.Controls.Add(Me.edtText)
        Me.Controls.Add(Me.cbxAttribute)
        Me.Name = "OSCtrlSearchOption"
        Me.Size = New System.Drawing.Size(296, 48)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents cbxAttribute As System.Windows.Forms.ComboBox
    Friend WithEvents edtText As System.Windows.Forms.TextBox
    Friend WithEvents btnValueHelp As System.Windows.Forms.Button

End Class
