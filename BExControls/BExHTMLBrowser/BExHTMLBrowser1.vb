' Wraps an ActiveX web browser control. Once the control's handle exists, it navigates to a start
' address and then passes before-navigate and document-complete events on to its own subscribers.
' Page titles are copied into the control's Text. Callers can navigate later, write raw HTML into
' the current document, switch design mode to make the page editable, and read the markup back.
' The document members work on the browser's late-bound document object and expect one to be
' loaded.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel

Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Resources

Namespace BExHTMLBrowser

Public Class BExHTMLBrowser1

    ''' <summary>
    ''' Backing field for StartURL. It is read only in Browser_Created, so it must be set before the
    ''' browser's handle is created to take effect.
    ''' </summary>
    Protected oStartURL As String

    Public Event DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
    Public Event BeforeNavigate2(ByVal e As Object, ByVal p1 As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler Browser.TitleChange, AddressOf Browser_TitleChanged
        ' The first navigation waits for HandleCreated because the ActiveX browser cannot navigate
        ' until its window exists.
        AddHandler Browser.HandleCreated, AddressOf Browser_Created
    End Sub

    Public Property StartURL() As String
        Get
            Return Me.oStartURL
        End Get
        Set(ByVal Value As String)
            Me.oStartURL = Value
        End Set
    End Property

    Private Sub Browser_Created(ByVal sender As Object, ByVal evArgs As EventArgs)
        Browser.Navigate(StartURL)
        BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "Browser1.Navigate ", StartURL)

        ' The handler unhooks itself so that a recreated handle neither navigates again nor
        ' attaches the three navigation handlers a second time, which would raise each forwarded
        ' event twice.
        RemoveHandler Browser.HandleCreated, AddressOf Browser_Created
        AddHandler Browser.BeforeNavigate2, AddressOf Browser_BeforeNavigate2
        AddHandler Browser.NavigateComplete2, AddressOf Browser_NavigateComplete
        AddHandler Browser.DocumentComplete, AddressOf Browser_DocumentComplete
    End Sub

    Private Sub Browser_TitleChanged(sender As Object, e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent)
        Text = e.text
    End Sub

    Private Sub Browser_BeforeNavigate2(sender As Object, e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)
        BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "$Browser1.before navigate " & e.uRL)
        ' The browser's own event args object goes to subscribers unchanged, with this control as
        ' the sender.
        RaiseEvent BeforeNavigate2(Me, e)
    End Sub

    Private Sub Browser_NavigateComplete(sender As Object, e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event)
        BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "$Browser1.NavigateComplete")
    End Sub

    Private Sub Browser_DocumentComplete(sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
        BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "$Browser1.DocumentComplete")
        RaiseEvent DocumentComplete(Me, e)
    End Sub

    Public Sub Navigate(ByVal url As String)
        Try
            ' Stop ends any load still in progress before the new navigation starts. Any exception
            ' is only traced, so callers never see a failure.
            Browser.Stop()
            BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "Browser1.Navigate2 ", url)

            Browser.Navigate2(url)
            BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "Browser1.Navigate2 ok ", url)
        Catch ex As Exception
            BExTrace.WriteException("$ ", ex)
        End Try
    End Sub

    Public Sub SetHTML(iHTMLString As String)
        Dim Counter As Integer
        ' With no document yet, loading about:blank gives an empty document to write into.
        If Browser.Document Is Nothing Then
            Browser.Navigate2("about:blank")
            BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "$Browser1.SetHTML Navigate2 about:blank ")
        End If

        ' Message pumping with DoEvents lets the pending load finish, and other UI events can run
        ' meanwhile. The loop has no timeout.
        While Browser.Busy
            System.Windows.Forms.Application.DoEvents()
            Counter = Counter + 1
        End While
        'Clear the document.
        Browser.Document.script.Document.Clear()
        Browser.Document.script.Document.Clear()

        'Write the string into the browser.
        Browser.Document.script.Document.Write(iHTMLString)
        BExTrace.WriteLine(Diagnostics.TraceLevel.Verbose, "$Browser1.SetHTML Documentwrite")

        'Tell the browser doc stream is closed.
        Browser.Document.script.Document.Close()

    End Sub

    Public ReadOnly Property Document() As Object
        Get
            Document = Browser.Document
        End Get
    End Property

    Public Property EditMode() As Boolean
        Get
            ' Only the value "ON", in any letter case, reads as True.
            EditMode = String.Equals(CStr(Browser.Document.designMode), "ON", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal Value As Boolean)
            ' True becomes "ON" and False becomes "OFF", the two values the getter tells apart.
            If Value Then
                Browser.Document.designMode = "ON"
            Else
                Browser.Document.designMode = "OFF"
            End If
        End Set
    End Property

    Public Property BrowserDesignMode() As String
        Get
            BrowserDesignMode = Browser.Document.designMode
        End Get
        Set(ByVal Value As String)
            ' The string is passed through without checks, unlike EditMode.
            Browser.Document.designMode = Value
        End Set
    End Property

    Public Function GetHTML() As String
        ' outerHTML of the root element gives the whole markup from the html tag down, including
        ' edits made in design mode.
        GetHTML = Browser.Document.documentElement.outerHTML

    End Function

    Public Function LoadFromStream(stream As IO.Stream) As Object
        Dim doc As Object = Browser.Document
    End Function
End Class

Class rudi
End Class

End Namespace
