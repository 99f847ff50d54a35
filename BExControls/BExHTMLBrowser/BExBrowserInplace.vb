' Hosts a browser control that shows pages either fetched directly over HTTP or tunnelled through
' the data interface into local temp files. NavigateWithSSOLogon may first route through a ticket
' redirect page. The BeforeNavigate2 handler dispatches on BExBrowserInplaceMode. In the tunnel
' modes it cancels nothing, but writes each requested response to a numbered file under mTempDir
' and navigates there instead. It raises DialogFinished when a terminate or finish URL appears.
' SAPConnection must be set before any tunnel mode runs, because it creates the shared
' oDataInterface.
Imports System.Text
Imports System.Runtime.InteropServices.Marshal
Imports BExCommon.Types
Imports BExCommon.BExConnect
Imports BExCommon.DataInterface
Imports System.Text.RegularExpressions
Imports System.Timers
Imports System.IO

Namespace BExHTMLBrowser

Public Class BExBrowserInplace
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Zero makes NavigateWithSSOLogon try the ticket redirect first; any other value navigates
    ''' straight to the target.
    ''' </summary>
    Public mLogonBrowserOK As Integer
    Public Enum BExBrowserInplaceModes
        ModeHTTPDirect = 0
        ModeRFCTunnel = 1
        ModeRFCTunnel2 = 2
        ModeRFCTunnelGeneric = 3
    End Enum
    ''' <summary>
    ''' Read by DoDialogR3Tunnel and the BeforeNavigate2 handler to pick a branch; pMode is not
    ''' consulted there.
    ''' </summary>
    Public BExBrowserInplaceMode As Integer = 0
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The URL is kept in mTargetServiceURL because the cookieset.htx branch of the BeforeNavigate2
    ''' handler returns to it later.
    ''' </summary>
    Public Sub NavigateWithSSOLogon(ByVal url As String)
        mTargetServiceURL = url
        If mLogonBrowserOK = 0 Then
            AttemptTicketRedirect()
        Else
            AxVBBrowse1.Navigate(mTargetServiceURL)
        End If
    End Sub
    Public Sub Navigate(ByVal url As String)
        AxVBBrowse1.Navigate(url)
    End Sub
    ''' <summary>
    ''' Without a ticket, a message box is shown and the browser goes straight to the target.
    ''' </summary>
    Private Sub AttemptTicketRedirect()
        Dim iRedirectURL As String = PrepareTicketRedirectURL()
        If iRedirectURL.Length > 0 Then
            mAttemptingLogon = True
            AxVBBrowse1.Navigate(iRedirectURL)
            mAttemptingLogon = False
        Else
            MsgBox("No Ticket")
            AxVBBrowse1.Navigate(mTargetServiceURL)
        End If
    End Sub
    ''' <summary>
    ''' Only ASCII letters pass through; every other character, digits included, becomes % and its
    ''' hex code. For example "a b1" gives "a%20b%31", and Chr(9) gives "%09" by the zero padding.
    ''' An empty input returns Nothing, since mTransferString is never assigned.
    ''' </summary>
    Private Function URLEscape(ByVal s As String) As String
        Dim mTransferString As String
        Dim c As Char
        For Each c In s
            ' And binds tighter than Or, so this reads c < "A" Or (c > "Z" And c < "a") Or c >
            ' "z".
            If c < "A" Or c > "Z" And c < "a" Or c > "z" Then
                Dim ec As Integer = AscW(c)
                Dim sc As String = Hex(ec)
                If sc.Length < 2 Then
                    sc = "0" + sc
                End If
                mTransferString = mTransferString & "%" & sc
            Else
                mTransferString = mTransferString & c
            End If
        Next
        URLEscape = mTransferString
    End Function
    ''' <summary>
    ''' Returns "" when there is no connection or the ticket is Nothing or empty;
    ''' AttemptTicketRedirect treats "" as no ticket.
    ''' </summary>
    Private Function PrepareTicketRedirectURL() As String
        If oConnection Is Nothing Then
            Return ""
        Else
            If oConnection.Ticket Is Nothing Then
                Return ""
            End If

            If oConnection.Ticket = "" Then
                Return ""
            End If

            Dim TicketDataToSet As String = URLEscape(CType(oConnection.Ticket, String))
            ' We have a Ticket to set
            ' Provide it to the redirect script within the query string
            Dim TargetServiceURLEscaped As String = URLEscape(mTargetServiceURL)
            Dim redirectURL As String
            redirectURL = "http://sso-redirect.example:50048/bsp/public/gf_test/default.htm"
            redirectURL = redirectURL & "?NAME=MYSAPSSO&DOMAIN=.corp.example&DATA=" & TicketDataToSet
            Return redirectURL
        End If
    End Function
    Protected oConnection As Object
    Protected oDataInterface As DataInterface
    Protected mTargetServiceURL As String
    Private mAttemptingLogon As Boolean

    ''' <summary>
    ''' Each set replaces oDataInterface with a new instance bound to the given connection.
    ''' </summary>
    Public Property SAPConnection() As Object
        Get
            SAPConnection = oConnection

        End Get
        Set(ByVal Value As Object)
            oConnection = Value
            oDataInterface = New DataInterface
            oDataInterface.SAPConnection = oConnection
        End Set
    End Property
    Public ReadOnly Property TargetServiceURL()
        Get
            TargetServiceURL = mTargetServiceURL
        End Get
    End Property
    ''' <summary>
    ''' Clearing the target means a later cookieset.htx navigation goes to an empty URL.
    ''' </summary>
    Public Sub CancelService()
        Me.Visible = False
        mTargetServiceURL = ""
    End Sub
    Private pMode As Integer = BExBrowserInplaceModes.ModeHTTPDirect
    ''' <summary>
    ''' mFilename is reset to temp.html first. The selected mode then issues its first request,
    ''' whose result the BeforeNavigate2 handler continues.
    ''' </summary>
    Public Sub DoDialogR3Tunnel(ByVal url)
        mFilename = mTempDir & "temp.html"
        Select Case BExBrowserInplaceMode
            Case BExBrowserInplaceModes.ModeHTTPDirect
                'nothing to do
            Case BExBrowserInplaceModes.ModeRFCTunnel
                NextNav("", "webtest?PAGE=test1")
            Case BExBrowserInplaceModes.ModeRFCTunnel2
                NextNav2("", "")
            Case BExBrowserInplaceModes.ModeRFCTunnelGeneric
                NextNav2("", url)
        End Select
        pMode = BExBrowserInplaceModes.ModeRFCTunnelGeneric
     
    End Sub
    Public FinishString As String = "C:/SONICHT"
    ''' <summary>
    ''' Shared, so file numbers keep rising across all instances; the first call returns
    ''' "xxxtemp1.html".
    ''' </summary>
    Private Shared psFileCount As Int32 = 0
    Private Function NextFileName() As String
        psFileCount = psFileCount + 1
        NextFileName = "xxxtemp" & psFileCount & ".html"

    End Function
    Private mByPass As Boolean
    Private mValidLegalURL As String
    Private mResult As String

    Private Sub AxVBBrowse1_BeforeNavigate(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxVBBrowse1.BeforeNavigate2
        Dim postdata As Object = e.postData

        Dim url As String = e.uRL
        Select Case BExBrowserInplaceMode
            Case BExBrowserInplaceModes.ModeHTTPDirect
                'nothing to do
                Dim tempstart = mTempDir & "xxx"
                If url.Length >= tempstart.Length Then
                    If url.StartsWith(tempstart) Then
                        Return
                    End If
                End If
                If url.StartsWith(FinishString) Then
                    Dim args As String = ""
                    ' Arguments are taken only when there is exactly one "?"; FinishString &
                    ' "?a=1" yields "a=1".
                    If url.Split("?").Length = 2 Then
                        args = url.Split("?")(1)
                    End If
                    RaiseEvent DialogFinished(Me, args)
                End If
                ' The index must be above 0, so a URL that starts with finish.htx does not count.
                If url.ToLower.LastIndexOf("finish.htx") > 0 Then
                    RaiseEvent DialogFinished(Me, "")
                End If
                If url.ToLower.LastIndexOf("cookieset.htx") > 0 Then
                    Navigate(mTargetServiceURL)
                    Return
                End If

            Case BExBrowserInplaceModes.ModeRFCTunnel
                ' mByPass is set around the control's own Navigate calls and mValidLegalURL holds
                ' the file just written. Both keep the handler from tunnelling its own local page
                ' again.
                If mByPass Then
                    Return
                End If
                If mValidLegalURL = url Then
                    Return
                End If
                If Not NextNav(postdata, url) Then
                    RaiseEvent DialogFinished(Me, mResult)
                End If
            Case BExBrowserInplaceModes.ModeRFCTunnel2
                If mByPass Then
                    Return
                End If
                If mValidLegalURL = url Then
                    Return
                End If
                If Not NextNav2(postdata, url) Then
                    RaiseEvent DialogFinished(Me, mResult)
                End If
            Case BExBrowserInplaceModes.ModeRFCTunnelGeneric
                If mByPass Then
                    Return
                End If
                If mValidLegalURL = url Then
                    Return
                End If
                If Not NextNav2(postdata, url) Then
                    RaiseEvent DialogFinished(Me, mResult)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' NextNav2 ends the dialog when a URL starts with this prefix, returning the URL, or contains
    ''' the infix past index 0, returning the post data.
    ''' </summary>
    Public TerminateURLPrefix As String = "novaliddata"
    Public TerminateURLInfix As String = "TABLE_CHANGE_BLOCK%26BLOCK=5%26"
    Public PreURL As String = ""

    Event DialogFinished(ByVal e As Object, ByVal Result As String)
    Private WithEvents mResponseTimer As System.Timers.Timer
    Dim mReload As String
    ''' <summary>
    ''' Re-navigates once to the last written file with mByPass set, then stops the timer.
    ''' </summary>
    Private Sub reload(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mResponseTimer.Elapsed
        mByPass = True
        AxVBBrowse1.Navigate(mReload)
        mByPass = False
        mResponseTimer.Stop()
    End Sub

    ''' <summary>
    ''' Writes the response for url into a fresh numbered file and shows it. On errNo &gt; 0 the
    ''' control is hidden, errString is kept in mResult and False is returned, so the caller raises
    ''' DialogFinished.
    ''' </summary>
    Private Function NextNav(ByVal postdata As String, ByVal url As String) As Boolean
        mFilename = mTempDir & NextFileName()
        Dim errString As String
        Dim errNo As Integer
        oDataInterface.SAPHTMLResponse3File(mFilename, url, postdata, errNo, True, errString)
        If errNo > 0 Then
            Visible = False
            mResult = errString
            Return False
        End If

        mByPass = True
        AxVBBrowse1.Navigate(mFilename)
        mValidLegalURL = mFilename
        mByPass = False
        Return True
    End Function
    Private Sub etToFile(ByVal mFilename As String, ByVal iTable As Object)
        oDataInterface.TableToFile(mFilename, iTable)
    End Sub
    Private Function NextNav2OLD(ByVal postdata As String, ByVal url As String) As Boolean
        If url = "about:blank" Then
            Return True
        End If
        If url = "javascript:;" Then
            Return True
        End If

        If url.StartsWith("javascript:") Then
            Return True
        End If

        If url.StartsWith("res://C:\WINNT\System32\shdoclc.dll/syntax.htm#") Then
            Return True
        End If

        Dim errString As String
        Dim errNo As Int32
        Dim errNum As Int32
        If mFirst Then
            mFilename = mTempDir & "temp.html"
            oDataInterface.SAPHTMLResponse2File(mFilename, "", "", errNo, True, "")
            mByPass = True
            AxVBBrowse1.Navigate(mFilename)
            mValidLegalURL = mFilename
            mByPass = False
            mFirst = False
            Return True
        End If
        mFilename = mTempDir & NextFileName()
        oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, errNum, True, "")
        If errNo > 0 Then
            Visible = False
            mResult = errString
            Return False
        End If
        mByPass = True
        mValidLegalURL = mFilename
        AxVBBrowse1.Navigate(mFilename)
        mByPass = False
        If mResponseTimer Is Nothing Then
            mResponseTimer = New System.Timers.Timer(1000)
        End If
        mReload = mFilename
        mResponseTimer.Enabled = True
        mResponseTimer.Start()
        mValidLegalURL = mFilename
        Return True
    End Function
    ''' <summary>
    ''' Must end in a backslash, because file names are appended directly.
    ''' </summary>
    Private mTempDir As String = "C:\temp\"
    Private mFilename As String = ""
    Private mFirst As Boolean = True
    Private mPostdata As String
    Private mUrl As String
    ''' <summary>
    ''' The timer is stopped first so each NextNav2 request runs once. %26 becomes "&amp;" and %23
    ''' becomes Chr(23) before the request. A reload timer then re-shows the file; it is created at
    ''' 500 ms unless NextNav2OLD created it at 1000 ms.
    ''' </summary>
    Private Sub DelayExec(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mDelayexec.Elapsed
        Dim url As String = mUrl
        Dim postdata As String = mPostdata
        mDelayexec.Stop()
        mFilename = mTempDir & NextFileName()
        Dim errNum As Int32
        Dim r As New System.Text.RegularExpressions.Regex("%26")
        url = r.Replace(url, "&")
        r = New System.Text.RegularExpressions.Regex("%23")
        Dim c As String = Chr(23)
        url = r.Replace(url, c)
        oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, errNum, True, "")
        mByPass = True

        mValidLegalURL = mFilename
        AxVBBrowse1.Navigate(mFilename)
        mByPass = False
        If mResponseTimer Is Nothing Then
            mResponseTimer = New System.Timers.Timer(500)
        End If
        mReload = mFilename
        mResponseTimer.Enabled = True
        mResponseTimer.Start()
        mValidLegalURL = mFilename
    End Sub
    Private WithEvents mDelayexec As System.Timers.Timer
    ''' <summary>
    ''' Browser-internal URLs return True so nothing happens. The first real call fetches into
    ''' temp.html, after an optional PreURL fetch into "temp.htmlno". Later calls only store url and
    ''' postdata and start a 60 ms timer, leaving the request to DelayExec.
    ''' </summary>
    Private Function NextNav2(ByVal postdata As String, ByVal url As String) As Boolean
        If url = "about:blank" Then
            Return True
        End If
        If url = "javascript:;" Then
            Return True
        End If

        If url.StartsWith("javascript:") Then
            Return True
        End If

        If url.StartsWith("res://C:\WINNT\System32\shdoclc.dll/syntax.htm#") Then
            Return True
        End If
        If url.StartsWith(TerminateURLPrefix) Then
            mResult = url
            Return False
        End If
        If url.IndexOf(TerminateURLInfix) > 0 Then
            mResult = postdata
            Return False
        End If

        Dim errNum As Int32

        If mFirst Then
            mFilename = mTempDir & "temp.html"
            If (PreURL <> "") Then
                oDataInterface.SAPHTMLResponse2File(mFilename & "no", PreURL, "", errNum, True, "")
            End If

            oDataInterface.SAPHTMLResponse2File(mFilename, url, "", errNum, True, "")
            mByPass = True
            AxVBBrowse1.Navigate(mFilename)
            mValidLegalURL = mFilename
            mByPass = False
            mFirst = False
            Return True
        End If
        ' Created once and reused; DelayExec stops it after each run.
        If (mDelayexec Is Nothing) Then
            mDelayexec = New System.Timers.Timer(60)
            mDelayexec.Stop()
        End If
        mReload = mFilename
        mUrl = url
        mPostdata = postdata
        mDelayexec.Enabled = True
        mDelayexec.Start()

        Return True

    End Function
    ''' <summary>
    ''' Fetches with an empty URL into temp.html and navigates there.
    ''' </summary>
    Private Sub getRFCTable(ByVal rfcName As String, ByVal url As String, ByVal postData As String)
        mFilename = mTempDir & "temp.html"
        Dim errNum As Int32
        oDataInterface.SAPHTMLResponse2File(mFilename, "", "", errNum, True, "")
        Navigate(mFilename)
        pMode = BExBrowserInplaceModes.ModeRFCTunnelGeneric
    End Sub
    ''' <summary>
    ''' Splits at the first colon, and both sides must be non-empty. "C:\temp\a:b" gives
    ''' "\temp\a:b", while a string without a colon gives Nothing.
    ''' </summary>
    Private Function fileRequestToR3Request(ByVal url As String) As String
        Dim r As New System.Text.RegularExpressions.Regex("(?<dir>[^:]+):(?<file>.+)")
        Dim m As Match = r.Match(url)
        If m.Success Then
            Return m.Groups.Item("file").Value
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The response is written to the very file path that was requested, using only its part after
    ''' the first colon as the request.
    ''' </summary>
    Private Sub getHTMLResponse(ByVal rfcName As String, ByVal iReqURL As String, ByVal postData As String)
        Dim errNum As Int32
        oDataInterface.SAPHTMLResponse2File(iReqURL, fileRequestToR3Request(iReqURL), postData, errNum, True, "")
    End Sub

    Private Sub BExBrowserInplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
#End Region

End Class


End Namespace
