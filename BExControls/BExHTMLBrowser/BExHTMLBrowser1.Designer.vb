Namespace BExHTMLBrowser

Partial Class BExHTMLBrowser1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If

        Try
            MyBase.Dispose(disposing)
        Catch ex As Reflection.TargetInvocationException
            'we do not want to break this cleanup if a silly nullref is thrown here
        End Try
    End Sub

    'Component Designer generated code
    Private components As System.ComponentModel.IContainer
    Public Browser As AxSHDocVw.AxWebBrowser


    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = _
        New System.Resources.ResourceManager(GetType(BExHTMLBrowser1))

        Browser = New AxSHDocVw.AxWebBrowser()

        ' AxWebBrowser
        '

        CType(Browser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Browser.Dock = System.Windows.Forms.DockStyle.Fill
        Browser.Enabled = True
        Try
            Browser.OcxState = CType(resources.GetObject("Browser.OcxState"), System.Windows.Forms.AxHost.State)
        Catch
        End Try
        Browser.Size = New System.Drawing.Size(328, 272)
        Browser.TabIndex = 3
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Browser})
        Me.Name = "BExBrowser1"
        Me.Size = New System.Drawing.Size(328, 272)
        CType(Browser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
