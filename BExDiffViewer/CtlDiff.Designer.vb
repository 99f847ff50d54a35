<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDiff
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BExBrowserInplace1 As dramevel.bi.et.common.BExHTMLBrowser.BExHTMLBrowser4
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CtlDiff))
        Me.BExBrowserInplace1 = New dramevel.bi.et.common.BExHTMLBrowser.BExHTMLBrowser4
        Me.SuspendLayout()
        '
        'BExBrowserInplace1
        '
        Me.BExBrowserInplace1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BExBrowserInplace1.Enabled = True
        Me.BExBrowserInplace1.Name = "BExBrowserInplace1"
        Me.BExBrowserInplace1.Size = New System.Drawing.Size(456, 150)
        Me.BExBrowserInplace1.TabIndex = 0
        '
        'CtlDiff
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.BExBrowserInplace1})
        Me.Name = "CtlDiff"
        Me.Size = New System.Drawing.Size(456, 150)
        Me.ResumeLayout(False)

    End Sub
End Class
