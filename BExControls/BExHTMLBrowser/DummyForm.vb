Namespace BExHTMLBrowser
Public Class DummyForm

    Private Sub DummyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after InitializeComponent has initialized AxWebBrowser1; adding it to the form creates its ActiveX object.
        Me.Controls.Add(AxWebBrowser1)
        AxWebBrowser1.Navigate2("www.google.com")
    End Sub
End Class
End Namespace
