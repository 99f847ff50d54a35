Namespace BExHTMLBrowser
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DummyForm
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
    Friend WithEvents AxVBBrowse1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxVBBrowse2 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxVBBrowse3 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AxVBBrowse4 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxVBBrowse5 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxWebBrowser2 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxVBBrowse6 As AxSHDocVw.AxWebBrowser
    Friend WithEvents AxVBBrowse7 As AxSHDocVw.AxWebBrowser

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DummyForm))
        Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.AxWebBrowser2 = New AxSHDocVw.AxWebBrowser
        Me.AxVBBrowse7 = New AxSHDocVw.AxWebBrowser
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWebBrowser2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxVBBrowse7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.ContainingControl = Me
        Me.AxWebBrowser1.Enabled = True
        Me.AxWebBrowser1.Location = New System.Drawing.Point(88, 168)
        Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser1.Size = New System.Drawing.Size(300, 150)
        Me.AxWebBrowser1.TabIndex = 1
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(160, 88)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(224, 20)
        Me.NumericUpDown1.TabIndex = 0
        '
        'AxWebBrowser2
        '
        Me.AxWebBrowser2.ContainingControl = Me
        Me.AxWebBrowser2.Enabled = True
        Me.AxWebBrowser2.Location = New System.Drawing.Point(16, 64)
        Me.AxWebBrowser2.OcxState = CType(resources.GetObject("AxWebBrowser2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser2.Size = New System.Drawing.Size(300, 150)
        Me.AxWebBrowser2.TabIndex = 1
        '
        'AxVBBrowse7
        '
        Me.AxVBBrowse7.Enabled = True
        Me.AxVBBrowse7.Location = New System.Drawing.Point(88, 40)
        Me.AxVBBrowse7.OcxState = CType(resources.GetObject("AxVBBrowse7.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVBBrowse7.Size = New System.Drawing.Size(456, 340)
        Me.AxVBBrowse7.TabIndex = 0
        '
        'DummyForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 349)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.AxVBBrowse7})
        Me.Name = "DummyForm"
        Me.Text = "DummyForm"
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWebBrowser2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxVBBrowse7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
