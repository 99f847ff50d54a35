Option Strict On
Option Explicit On 

Partial Class QDuAssistantLabel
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents oUnderline As Syncfusion.Windows.Forms.Tools.GradientPanel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oLinkLabel = New System.Windows.Forms.LinkLabel
        Me.oUnderline = New Syncfusion.Windows.Forms.Tools.GradientPanel
        CType(Me.oUnderline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLinkLabel
        '
        Me.oLinkLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.oLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.oLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.oLinkLabel.Location = New System.Drawing.Point(0, 0)
        Me.oLinkLabel.Name = "oLinkLabel"
        Me.oLinkLabel.Size = New System.Drawing.Size(150, 118)
        Me.oLinkLabel.TabIndex = 0
        '
        'oUnderline
        '
        Me.oUnderline.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.ForwardDiagonal, System.Drawing.Color.Blue, System.Drawing.SystemColors.Control)
        Me.oUnderline.Border3DStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.oUnderline.BorderColor = System.Drawing.Color.Black
        Me.oUnderline.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oUnderline.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oUnderline.Location = New System.Drawing.Point(0, 118)
        Me.oUnderline.Name = "oUnderline"
        Me.oUnderline.Size = New System.Drawing.Size(150, 2)
        Me.oUnderline.TabIndex = 1
        Me.oUnderline.Visible = False
        '
        'QDuAssistantLabel
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oUnderline)
        Me.Controls.Add(Me.oLinkLabel)
        Me.Name = "QDuAssistantLabel"
        Me.Size = New System.Drawing.Size(150, 120)
        CType(Me.oUnderline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
