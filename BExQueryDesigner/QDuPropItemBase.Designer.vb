Option Strict On
Option Explicit On 

#If Not DEBUG Then
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
#End If
Partial Class QDuPropItemBase
    Inherits System.Windows.Forms.Panel
    Implements System.ComponentModel.ISupportInitialize


    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents oLabel As QDiLabel

    Protected WithEvents oDefault As QDuPropItemDefault

    Friend WithEvents oLayoutVertical As QDdLayoutProperty

    Protected WithEvents pToolTip As System.Windows.Forms.ToolTip


    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oLabel = New dramevel.bi.et.QueryDesigner.QDiLabel
        Me.oDefault = New dramevel.bi.et.QueryDesigner.QDuPropItemDefault
        Me.oLayoutVertical = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.pToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLabel
        '
        Me.oLabel.AutoHeight = True
        Me.oLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oLabel.Location = New System.Drawing.Point(2, 0)
        Me.oLabel.Name = "oLabel"
        Me.oLabel.Size = New System.Drawing.Size(260, 15)
        Me.oLabel.TabIndex = 3
        Me.oLabel.Text = "Label"
        '
        'oDefault
        '
        Me.oDefault.AutoHeight = True
        Me.oDefault.AutoWidth = True
        Me.oDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oDefault.Location = New System.Drawing.Point(2, 15)
        Me.oDefault.Name = "oDefault"
        Me.oDefault.Size = New System.Drawing.Size(23, 317)
        Me.oDefault.TabIndex = 2
        Me.oDefault.Text = "Use precalculated setting"
        '
        'oLayoutVertical
        '
        Me.oLayoutVertical.ItemSpace = 0
        Me.oLayoutVertical.LayoutContainer = Me
        Me.oLayoutVertical.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        '
        'QDuPropItemBase
        '
        Me.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Controls.Add(Me.oLabel)
        Me.Controls.Add(Me.oDefault)
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Size = New System.Drawing.Size(264, 32)
        CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
