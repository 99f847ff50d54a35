Namespace BExControls
Partial Class BExfrmRFCMessages
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents MsgText As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstRFCMsg As System.Windows.Forms.ListView
    Friend WithEvents MsgNr As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RFCIcon As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.lstRFCMsg = New System.Windows.Forms.ListView
        Me.RFCIcon = New System.Windows.Forms.ColumnHeader
        Me.MsgNr = New System.Windows.Forms.ColumnHeader
        Me.MsgText = New System.Windows.Forms.ColumnHeader
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.Location = New System.Drawing.Point(8, 8)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInfo.Size = New System.Drawing.Size(720, 56)
        Me.txtInfo.TabIndex = 1
        Me.txtInfo.Text = "RFC Communication Error"
        '
        'lstRFCMsg
        '
        Me.lstRFCMsg.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRFCMsg.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.RFCIcon, Me.MsgNr, Me.MsgText})
        Me.lstRFCMsg.FullRowSelect = True
        Me.lstRFCMsg.GridLines = True
        Me.lstRFCMsg.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstRFCMsg.HideSelection = False
        Me.lstRFCMsg.Location = New System.Drawing.Point(0, 0)
        Me.lstRFCMsg.MultiSelect = False
        Me.lstRFCMsg.Name = "lstRFCMsg"
        Me.lstRFCMsg.Size = New System.Drawing.Size(720, 97)
        Me.lstRFCMsg.TabIndex = 3
        Me.lstRFCMsg.View = System.Windows.Forms.View.Details
        '
        'RFCIcon
        '
        Me.RFCIcon.Text = "Type"
        '
        'MsgNr
        '
        Me.MsgNr.Text = "Nr"
        '
        'MsgText
        '
        Me.MsgText.Text = "Text"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(616, 256)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Details ..."
        '
        'BExfrmRFCMessages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(736, 746)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lstRFCMsg)
        Me.Controls.Add(Me.txtInfo)
        Me.Name = "BExfrmRFCMessages"
        Me.Text = "BExfrmRFCMessages"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
