Partial Class QDfMessageBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
          If Not (components Is Nothing) Then
              components.Dispose()
          End If
      End If
      MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents oTemplateButton As System.Windows.Forms.Button
    Friend WithEvents oImageList As System.Windows.Forms.ImageList
    Friend WithEvents oText As System.Windows.Forms.Label
    Friend WithEvents oImage As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDfMessageBox))
        Me.oTemplateButton = New System.Windows.Forms.Button
        Me.oImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.oText = New System.Windows.Forms.Label
        Me.oImage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'oTemplateButton
        '
        Me.oTemplateButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oTemplateButton.Location = New System.Drawing.Point(0, 0)
        Me.oTemplateButton.Name = "oTemplateButton"
        Me.oTemplateButton.Size = New System.Drawing.Size(75, 23)
        Me.oTemplateButton.TabIndex = 0
        Me.oTemplateButton.Text = "Template"
        Me.oTemplateButton.Visible = False
        '
        'oImageList
        '
        Me.oImageList.ImageStream = CType(resources.GetObject("oImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oImageList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.oImageList.Images.SetKeyName(0, "")
        Me.oImageList.Images.SetKeyName(1, "")
        Me.oImageList.Images.SetKeyName(2, "")
        Me.oImageList.Images.SetKeyName(3, "")
        '
        'oText
        '
        Me.oText.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oText.Location = New System.Drawing.Point(115, 30)
        Me.oText.Name = "oText"
        Me.oText.Size = New System.Drawing.Size(100, 101)
        Me.oText.TabIndex = 1
        Me.oText.Text = "TextContainer"
        Me.oText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oImage
        '
        Me.oImage.Location = New System.Drawing.Point(13, 30)
        Me.oImage.Name = "oImage"
        Me.oImage.Size = New System.Drawing.Size(95, 60)
        Me.oImage.TabIndex = 2
        Me.oImage.Text = "ImageContainer"
        '
        'QDfMessageBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.oImage)
        Me.Controls.Add(Me.oText)
        Me.Controls.Add(Me.oTemplateButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QDfMessageBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
