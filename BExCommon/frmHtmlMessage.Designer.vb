Partial Class frmHtmlMessage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdButton As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Friend WithEvents ocxIconList As System.Windows.Forms.ImageList
    Public WithEvents ocxImageList As System.Windows.Forms.ImageList
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHtmlMessage))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdButton = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.ocxImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ocxIconList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.cmdButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ocxImageList
        '
        Me.ocxImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ocxImageList.ImageSize = New System.Drawing.Size(38, 38)
        Me.ocxImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ocxIconList
        '
        Me.ocxIconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ocxIconList.ImageSize = New System.Drawing.Size(38, 38)
        Me.ocxIconList.TransparentColor = System.Drawing.Color.Transparent
        Try
        Catch ex As System.Exception
        End Try
        '
        'frmHtmlMessage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(507, 268)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Try
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Catch ex As System.Exception
            '-- Ignore thrown exceptions where needed (VB Upgrade)
        End Try
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmHtmlMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.cmdButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
