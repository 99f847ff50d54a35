Partial Friend Class QDfEditBase
 Inherits QDfForm

 Private Sub InitializeComponent()
  Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDfEditBase))
  Me.SuspendLayout()
  '
  'QDfEditBase
  '
  Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
  Me.ClientSize = New System.Drawing.Size(292, 266)
  Me.Cursor = System.Windows.Forms.Cursors.Default
  Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
  Me.Name = "QDfEditBase"
  Me.ResumeLayout(False)

 End Sub

End Class
