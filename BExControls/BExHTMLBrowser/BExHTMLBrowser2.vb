' Hosts a WebBrowser ActiveX control (AxVBBrowse1) and re-raises its navigation events under this
' control's own events. It also adds ways to load content: plain navigation, showing an HTML
' string through a scratch file, a ticket-based single-sign-on redirect, and in-place dialogs
' whose pages come from a data interface and are written to temporary files. BExBrowserInplaceMode
' decides how the BeforeNavigate handler treats each navigation. It can let it pass, watch for
' marker pages, or turn the requested URL and post data into a new local file and send the browser
' there. The tunnel modes share the fields mFilename, mValidLegalURL, mByPass, mReload, mUrl and
' mPostdata with two timers. The connection must be set first, because its setter creates
' oDataInterface.
Imports System.ComponentModel
Imports System.Text
Imports System.Drawing.Design
Imports mshtml
Imports SHDocVw
Imports data = dramevel.bi.et.datainterface.ncb
Namespace BExHTMLBrowser

''' <summary>
''' Wraps AxVBBrowse1 and exposes one event per browser event. Handlers below re-raise them with Me
''' as sender, so subscribers never see the inner control.
''' </summary>
Public Class BExHTMLBrowser2
    Event CommandStateChanged(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_CommandStateChangeEvent)
    Event DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
    Event BeforeNavigate2(ByVal sender As Object, ByVal evArgs As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)
    Event UpdatePageStatus(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_UpdatePageStatusEvent)
    Event TitleChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent)
    Event StatusTextChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_StatusTextChangeEvent)
    Event SetSecureLockIcon(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_SetSecureLockIconEvent)
    Event PrivacyImpactedStateChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_PrivacyImpactedStateChangeEvent)
    Event OnVisible(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnVisibleEvent)
    Event OnTheaterMode(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnTheaterModeEvent)
    Event OnStatusBar(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnStatusBarEvent)
    Event OnQuit(ByVal sender As Object, ByVal e As System.EventArgs)
    Event OnMenuBar(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnMenuBarEvent)
    ''' <summary>
    ''' Ends an in-place dialog. Result is empty when a finish.htx page is reached in
    ''' ModeHTTPDirect, and mResult when a tunnel response reports a positive return code.
    ''' </summary>
    Event DialogFinished(ByVal e As Object, ByVal Result As String)
    Event OnFullScreen(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnFullScreenEvent)
    Event NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event)
    Event FileDownload(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent)
    Event DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs)
    Event DownloadBegin(ByVal sender As Object, ByVal e As System.EventArgs)
    Event NavigateError(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent)
    Event NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event)
    Event BrowserHandleCreated(ByVal sender As Object, ByVal evArgs As EventArgs)
    ''' <summary>
    ''' When zero, NavigateWithSSOLogon goes through the ticket redirect first; any other value
    ''' navigates straight to the target.
    ''' </summary>
    Public mLogonBrowserOK As Integer
    ''' <summary>
    ''' Defaults to ModeBrowser, under which BeforeNavigate lets every navigation pass untouched.
    ''' </summary>
    Public BExBrowserInplaceMode As Integer = BExBrowserInplaceModes.ModeBrowser
    Private mAttemptingLogon As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies the page title into the control's Text.
    ''' </summary>
    Private Sub Browser_TitleChanged(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent)
        Me.Text = e.text
    End Sub
    ''' <summary>
    ''' Base folder for every generated response file. The ModeHTTPDirect prefix test builds on it,
    ''' so changing it changes which URLs that test skips.
    ''' </summary>
    Private mTempDir As String = "C:\temp\"
    Private mFilename As String = ""
    'connection and global data communication
    Protected oConnection As Object
    ''' <summary>
    ''' Created anew by the connection setter; every tunnel method dereferences it, so they need the
    ''' connection set beforehand.
    ''' </summary>
    Protected oDataInterface As DataInterface
    'target service, retrieved after logon 
    Protected mTargetServiceURL As String
    Private Sub Browser_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)
        MsgBox("before navigate " & e.uRL)
        RaiseEvent BeforeNavigate2(Me, e)
    End Sub
    ''' <summary>
    ''' Subscribers get a new event object carrying only the URL, with Nothing in place of the
    ''' originating frame object.
    ''' </summary>
    Private Sub Browser_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles AxVBBrowse1.DocumentComplete
        BExTrace.WriteLine("echo DC")
        RaiseEvent DocumentComplete(Me, New AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent(Nothing, e.uRL))
    End Sub
    ''' <summary>
    ''' Stores the URL first, because the ticket redirect, the cookieset.htx branch and
    ''' CancelService all work on mTargetServiceURL.
    ''' </summary>
    Public Sub NavigateWithSSOLogon(ByVal url As String)

        mTargetServiceURL = url
        ' With mLogonBrowserOK at zero, the redirect URL is tried. If no ticket is available,
        ' AttemptTicketRedirect falls back to the target itself.
        If mLogonBrowserOK = 0 Then
            AttemptTicketRedirect()
        Else
            AxVBBrowse1.Navigate(mTargetServiceURL)
        End If

    End Sub
    ''' <summary>
    ''' Stops any load in progress before Navigate2. Exceptions from either call are traced and
    ''' swallowed, so callers get no failure signal.
    ''' </summary>
    Public Sub Navigate(ByVal url As String)
        Try
            AxVBBrowse1.Stop()
            BExTrace.WriteLine(TraceLevel.Verbose, "$Browser2.Navigate :", url)
            AxVBBrowse1.Navigate2(url)
        Catch ex As Exception
            BExTrace.WriteException("$ Stop/Navigate2 ", ex)
            'do nothing w/o action:error
        End Try
    End Sub
    ''' <summary>
    ''' Late-bound document of the hosted control. SetHTML tests it for Nothing to detect that
    ''' nothing has been loaded yet.
    ''' </summary>
    Public ReadOnly Property Document()
        Get
            Document = AxVBBrowse1.Document
        End Get
    End Property
    ''' <summary>
    ''' Shared by all instances, so the every-third-call pattern in SetHTML counts calls across all
    ''' browsers.
    ''' </summary>
    Private Shared sSetHTMLCount As Integer = 0
    ''' <summary>
    ''' Shows an HTML string by saving it to a scratch file and navigating to it, rather than
    ''' writing into the live document.
    ''' </summary>
    Public Sub SetHTML(ByVal iHTMLString As String)
        'For IE6/Mozila/FF compatibility.
        'Mozila allows calling document.Clear and wwite to the document without navigate!
        'In IE, Write to the first document and then Clear/Write does not work
        'in BExGetURL we are also support to write this way ...
        Dim lDocument As Object
        lDocument = AxVBBrowse1.Document
        If lDocument Is Nothing Then
            Me.Navigate("about:blank")
        End If
        sSetHTMLCount = sSetHTMLCount + 1
        ' The counter is incremented first, so calls 1, 4, 7 and so on navigate to the local empty
        ' page before the content file is loaded.
        If sSetHTMLCount Mod 3 = 1 Then
            Me.Navigate("file://c:/empty.html")
        End If
        BExTrace.WriteLine(TraceLevel.Verbose, "$Browser2.SETHML")
        SetHTMLsafe(iHTMLString)
    End Sub
    ''' <summary>
    ''' Callable directly to skip the blank-page steps in SetHTML. Each call writes a new scratch
    ''' file and loads it through Navigate.
    ''' </summary>
    Public Sub SetHTMLsafe(ByVal iHTMLString As String)
        ' Rewrites a utf-16 declaration in the markup to utf-8 before the text is saved to the
        ' file.
        iHTMLString = iHTMLString.Replace("encoding=""utf-16""", "encoding=""utf-8""")
        Dim tF As String = BExFileServices.GetScratchFilename(".html")
        BExFileServices.StringToFile(tF, iHTMLString)
        BExTrace.WriteLine(TraceLevel.Verbose, "$Browser2.setHTMLSAVE Navigate", BExFileServices.ResolveFilenameAsURL(tF))
        Me.Navigate(BExFileServices.ResolveFilenameAsURL(tF))
    End Sub
    ''' <summary>
    ''' An empty string from PrepareTicketRedirectURL means no ticket. In that case a message box is
    ''' shown and the target is opened directly.
    ''' </summary>
    Private Sub AttemptTicketRedirect()
        Dim ss As String
        ss = PrepareTicketRedirectURL()

        If ss.Length > 0 Then


            ' The flag is True only for the duration of this Navigate call.
            mAttemptingLogon = True
            AxVBBrowse1.Navigate(ss)
            mAttemptingLogon = False

        Else
            MsgBox("No Ticket")

            AxVBBrowse1.Navigate(mTargetServiceURL)

        End If
    End Sub
    ''' <summary>
    ''' Percent-encodes each character outside A–Z and a–z, using its UTF-16 code in hex. For
    ''' example, a space (32) becomes "%20" and a tab (9) gives "9", padded to "%09". A code above
    ''' 255 such as 8364 yields "%20AC". An empty input returns Nothing, since s2 is never assigned.
    ''' </summary>
    Private Function URLEscape(ByVal s As String) As String
        'this is an explicit implementation; it works a bit different from BExUniversalServices.URLEscape
        'it escapes everything not ( "A" - "Z" | "a" - "z" ), digits included
        'it explicitly doesn't put blanks to "+", instead escapes them to %20; 
        Dim s2 As String
        Dim c As Char
        Dim n As Integer
        Dim v As String
        For Each c In s
            ' And binds tighter than Or here, so the test reads: below "A", or between "Z" and
            ' "a", or above "z".
            If c < "A" Or c > "Z" And c < "a" Or c > "z" Then
                n = AscW(c)
                v = Hex(n)
                If v.Length < 2 Then
                    v = "0" & v
                End If
                s2 = s2 & "%" & v
            Else
                s2 = s2 & CStr(c)
            End If
        Next
        URLEscape = s2
    End Function
    ''' <summary>
    ''' Returns an empty string when there is no connection or its Ticket is Nothing or empty.
    ''' Ticket is read late-bound from oConnection, which is typed Object.
    ''' </summary>
    Private Function PrepareTicketRedirectURL() As String
        Dim EscTicket As String
        Dim EscService As String
        Dim ForwardURL As String
        If oConnection Is Nothing Then
            Return ""
        End If
        If oConnection.Ticket Is Nothing Then
            Return ""
        End If
        If oConnection.Ticket = "" Then
            Return ""
        End If
        ' The escaped ticket is appended as the DATA query parameter of a fixed forward URL.
        EscTicket = URLEscape(oConnection.Ticket)
        EscService = URLEscape(mTargetServiceURL)
        ForwardURL = "http://sso.intranet.example:50048/sap/public/bsp/sap/public/gf_test/default.htm"
        ForwardURL = ForwardURL & "?NAME=MYSAPSSO&DOMAIN=.intranet.example&DATA=" & EscTicket
        Return ForwardURL
    End Function
    ''' <summary>
    ''' Setting a connection always replaces oDataInterface with a new instance bound to it.
    ''' </summary>
    Property SAPConnection() As Object
        Get
            SAPConnection = oConnection
        End Get
        Set(ByVal Value As Object)
            oConnection = Value
            oDataInterface = New DataInterface
            oDataInterface.SAPConnection = oConnection
        End Set
    End Property
    ReadOnly Property TargetServiceURL()
        Get
            TargetServiceURL = mTargetServiceURL
        End Get
    End Property
    ''' <summary>
    ''' Hides the control and clears the target, so a later cookieset.htx redirect in ModeHTTPDirect
    ''' navigates to an empty URL.
    ''' </summary>
    Public Sub CancelService()
        Me.Visible = False
        mTargetServiceURL = ""
    End Sub
    Private pMode As Integer = 0
    ''' <summary>
    ''' While True, the tunnel branches of BeforeNavigate return at once. It is set only around
    ''' Navigate calls made from this class, so those navigations are not treated as new requests.
    ''' </summary>
    Private mByPass As Boolean
    ''' <summary>
    ''' Path of the file most recently generated. A BeforeNavigate for exactly this URL is ignored
    ''' in the tunnel modes.
    ''' </summary>
    Private mValidLegalURL As String
    Private mResult As String
    Private mReload As String
    ''' <summary>
    ''' Makes the first NextNav2 or NextNav2OLD call render an empty request into temp.html instead
    ''' of serving the given URL.
    ''' </summary>
    Private mFirst As Boolean = True
    Private mUrl As String
    Private mPostdata As String
    ''' <summary>
    ''' ModeBrowser passes navigations through, and ModeHTTPDirect watches for finish.htx and
    ''' cookieset.htx. ModeRFCTunnel answers each navigation synchronously through NextNav;
    ''' ModeRFCTunnel2 answers it through NextNav2's short delay.
    ''' </summary>
    Public Enum BExBrowserInplaceModes
        ModeBrowser = -1
        ModeHTTPDirect = 0
        ModeRFCTunnel = 1
        ModeRFCTunnel2 = 2
    End Enum
    ''' <summary>
    ''' Starts a tunnel dialog by producing its first page. ModeRFCTunnel requests a fixed test
    ''' page, while ModeRFCTunnel2 takes NextNav2's first-call path; other modes load nothing.
    ''' </summary>
    Public Sub DoDialogR3Tunnel(ByVal url)
        mFilename = mTempDir & "temp.html"
        Select Case BExBrowserInplaceMode
            Case BExBrowserInplaceModes.ModeRFCTunnel
                NextNav("", "webtest?PAGE=test1")
            Case BExBrowserInplaceModes.ModeRFCTunnel2
                NextNav2("", "")
        End Select
        pMode = 3
    End Sub
    Private Shared psFileCount As Integer = 0
    ''' <summary>
    ''' Shared counter, so names run xxxtemp1.html, xxxtemp2.html and so on across instances and
    ''' never repeat within a process.
    ''' </summary>
    Private Function NextFileName() As String
        psFileCount = psFileCount + 1
        Return "xxxtemp" & psFileCount & ".html"
    End Function
    ''' <summary>
    ''' Handles the same event as AxVBBrowse1_BeforeNavigate2 further down, so both run for each
    ''' navigation.
    ''' </summary>
    Private Sub AxVBBrowse1_BeforeNavigate(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxVBBrowse1.BeforeNavigate2
        Dim ppostData As Object = e.postData
        Dim url As String = e.uRL
        BExTrace.WriteLine("Browser2 BeforeNavigate")

        Select Case BExBrowserInplaceMode
            Case BExBrowserInplaceModes.ModeBrowser 'default; no transfer

            Case BExBrowserInplaceModes.ModeHTTPDirect

                ' With the default folder this is "C:\temp\xxx", the prefix of every NextFileName
                ' file, so navigations to generated pages skip the marker checks.
                Dim tmpstr As String = mTempDir & "xxx"
                If url.Length >= tmpstr.Length Then

                    If url.StartsWith(tmpstr) Then
                        Return '...?  browser1 behandelt die Sache
                    End If
                End If

                If url.ToLower.LastIndexOf("finish.htx") > 0 Then
                    RaiseEvent DialogFinished(Me, "")
                End If

                ' On reaching the cookie marker page, loads the stored target service through
                ' Navigate, which stops the current load first.
                If url.ToLower.LastIndexOf("cookieset.htx") > 0 Then
                    Me.Navigate(mTargetServiceURL)
                    Return
                End If

            Case BExBrowserInplaceModes.ModeRFCTunnel
                'calls
                'HTTP_POST | <ppostData>

                If mByPass Then
                    Return
                Else
                    ' A URL equal to the page just generated came from this class; answering it
                    ' again would loop.
                    If mValidLegalURL = url Then Return
                    'redirect to repeated HTML response defined by data in e 
                    If Not NextNav(CStr(ppostData), url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If
                End If

            Case BExBrowserInplaceModes.ModeRFCTunnel2
                If mByPass Then
                    Return
                Else
                    If mValidLegalURL = url Then Return

                    'redirect to repeated HTML response defined by data in e 
                    If Not NextNav2(CStr(ppostData), url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If
                End If

        End Select
    End Sub
    Private WithEvents mResponseTimer As System.Timers.Timer
    ''' <summary>
    ''' Reloads the last generated file once per timer start, under bypass. It stops the timer
    ''' afterwards so no further reloads occur until the next start.
    ''' </summary>
    Private Sub reload(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mResponseTimer.Elapsed
        mByPass = True
        BExTrace.WriteLine("Browser2 reload " & mReload)
        AxVBBrowse1.Navigate(mReload)
        mByPass = False
        ' The interval is fixed by whoever creates the timer first: 1000 ms from NextNav2OLD or
        ' 500 ms from DelayExec. Later callers only restart it.
        mResponseTimer.Stop()
    End Sub

    ''' <summary>
    ''' Turns a URL and post data into a new numbered response file and navigates to it. Returns
    ''' False, hiding the control, when the response reports completion.
    ''' </summary>
    Private Function NextNav(ByVal postdata As String, ByVal url As String) As Boolean
        Dim it As String
        Dim RetCode As Integer
        'CONVERT POSTDATA / URL to FILENAME
        mFilename = mTempDir & NextFileName()

        ' RetCode and it are read after this call, so the ending decision rests on what the data
        ' interface sets in them.
        oDataInterface.SAPHTMLResponse3File(mFilename, url, postdata, RetCode, True, it)
        If RetCode > 0 Then
            Me.Visible = False
            mResult = it
            Return False
        End If

        ' The bypass surrounds only the Navigate call. mValidLegalURL is updated afterwards, so
        ' later events for this file are still ignored.
        mByPass = True
        BExTrace.WriteLine("Browser2 NextNav " & mFilename)
        AxVBBrowse1.Navigate(mFilename)
        mValidLegalURL = mFilename
        mByPass = False
        Return True
    End Function
    Private Sub etToFile(ByVal mFilename As String, ByVal iTable As Object)
        'not used
        oDataInterface.TableToFile(mFilename, iTable)
    End Sub
    ''' <summary>
    ''' Synchronous form of NextNav2. It generates the response immediately and then starts the
    ''' reload timer.
    ''' </summary>
    Private Function NextNav2OLD(ByVal postdata As String, ByVal url As String) As Boolean
        If url = "about:blank" Then Return True
        If url = "javascript:;" Then Return True
        If url.StartsWith("javascript:") Then Return True
        If url.StartsWith("res://C:\WINNT\System32\shdoclc.dll/syntax.htm#") Then
            Return True
        End If
        Dim it As String
        ' First call only: renders an empty request into temp.html and shows it, ignoring the
        ' given URL and post data.
        If mFirst Then
            Dim retcode As Integer

            mFilename = mTempDir & "temp.html" 'von irgend etwas muss man anfangen; BLANK geht nicht; "!"?
            oDataInterface.SAPHTMLResponse2File(mFilename, "", "", retcode, True, "")
            mByPass = True
            BExTrace.WriteLine("Browser2 NextNav " & mFilename)
            AxVBBrowse1.Navigate(mFilename) 'navigate the browser
            mValidLegalURL = mFilename
            mByPass = False
            mFirst = False
            Return True
        End If
        Dim appid As Integer
        'prepare filename
        mFilename = mTempDir & NextFileName()
        'generate an HTML response
        oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, appid, True, "")
        ' A positive appid after the response call ends the dialog: the control is hidden and
        ' False returned.
        If appid > 0 Then 'Return case
            Me.Visible = False
            mResult = it
            Return False
        End If
        mByPass = True 'bypass Nav processing
        mValidLegalURL = mFilename
        'navigate the browser
        BExTrace.WriteLine("Browser2 NextNav2OLD " & mFilename)
        AxVBBrowse1.Navigate(mFilename)
        mByPass = False
        ' Created once with a 1000 ms interval. Starting it makes reload navigate to mReload,
        ' which is this same file, after the interval.
        If mResponseTimer Is Nothing Then
            mResponseTimer = New Timers.Timer(1000)
        End If
        mReload = mFilename
        mResponseTimer.Enabled = True
        mResponseTimer.Start()
        mValidLegalURL = mFilename
        Return True

    End Function
    Private WithEvents mDelayexec As System.Timers.Timer


    ''' <summary>
    ''' Returns True on every path shown. It skips about:blank, javascript: URLs and the shdoclc
    ''' syntax page, handles the first call inline, and otherwise defers the request to DelayExec.
    ''' </summary>
    Private Function NextNav2(ByVal postdata As String, ByVal url As String) As Boolean
        If url = "about:blank" Then Return True
        If url = "javascript:;" Then Return True
        If url.StartsWith("javascript:") Then Return True
        If url.StartsWith("res://C:\WINNT\System32\shdoclc.dll/syntax.htm#") Then
            Return True
        End If
        ' Same first-call setup as NextNav2OLD: an empty request rendered into temp.html.
        If mFirst Then
            Dim retcode As Integer
            mFilename = mTempDir & "temp.html" 'von irgend etwas muss man anfangen; BLANK geht nicht; "!"?
            oDataInterface.SAPHTMLResponse2File(mFilename, "", "", retcode, True, "")
            mByPass = True
            BExTrace.WriteLine("Browser2 NextNav2 " & mFilename)
            AxVBBrowse1.Navigate(mFilename)
            mValidLegalURL = mFilename
            mByPass = False
            mFirst = False
            Return True
        End If
        ' Created once with a 60 ms interval and kept stopped until a request is queued.
        If mDelayexec Is Nothing Then
            mDelayexec = New Timers.Timer(60)
            mDelayexec.Stop()
        End If
        ' Only one request is pending at a time. A second call within the 60 ms overwrites mUrl
        ' and mPostdata, so only the latest is served.
        mReload = mFilename
        mUrl = url
        mPostdata = postdata
        mDelayexec.Enabled = True
        mDelayexec.Start()
        Return True
    End Function
    ''' <summary>
    ''' Serves the request queued by NextNav2 outside the BeforeNavigate handler. It generates the
    ''' file, navigates under bypass, then arms the reload timer.
    ''' </summary>
    Private Sub DelayExec(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mDelayexec.Elapsed
        Dim url As String = mUrl
        Dim postdata As String = mPostdata
        Dim appid As Integer
        ' Stopped before any work, so each queued request is executed once.
        mDelayexec.Stop()
        'prepare filename
        mFilename = mTempDir & NextFileName()
        'prepare command
        Dim lEscapedAmpersand As New System.Text.RegularExpressions.Regex("%26")
        ' Unescapes encoded ampersands before the request is passed on. For example,
        ' "page?A=1%26B=2" becomes "page?A=1&B=2".
        url = lEscapedAmpersand.Replace(url, "&")
        oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, appid, True, "")
        mByPass = True 'bypass Nav processing
        mValidLegalURL = mFilename
        'navigate the browser
        BExTrace.WriteLine("Browser2 mDelayExecElapsed" & mFilename)
        AxVBBrowse1.Navigate(mFilename)
        mByPass = False
        ' Created here with a 500 ms interval only if NextNav2OLD has not already created it with
        ' 1000 ms.
        If mResponseTimer Is Nothing Then
            mResponseTimer = New Timers.Timer(500)

        End If
        mReload = mFilename
        mResponseTimer.Enabled = True
        mResponseTimer.Start()
        mValidLegalURL = mFilename
    End Sub
    ''' <summary>
    ''' Renders an empty request into temp.html and shows it through Navigate, which stops any
    ''' current load first.
    ''' </summary>
    Private Sub getRFCTable(ByVal rfcName As String, ByVal url As String, ByVal postData As String)

        'EXPERIMENTAL
        mFilename = mTempDir & "temp.html" 'von irgend etwas muss man anfangen; BLANK geht nicht; "!"?
        Dim appid As Integer
        oDataInterface.SAPHTMLResponse2File(mFilename, "", "", appid, True, "")
        BExTrace.WriteLine("Browser2 getRFCTable " & mFilename)
        Me.Navigate(mFilename) 'navigate the browser otherwise stays blank
        pMode = 3
    End Sub
    'datei://demodir/test.bef
    Private Function fileRequestToR3Request(ByVal url As String) As String
        Dim re As New System.Text.RegularExpressions.Regex("(?<dir>[^:]+):(?<file>.+)")
        Dim mt As System.Text.RegularExpressions.Match
        mt = re.Match(url)
        If mt.Success Then
            Return mt.Groups("file").Value
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Writes the response into the file named by iReqURL itself, requesting the part of that name
    ''' after its first colon.
    ''' </summary>
    Private Sub getHTMLResponse(ByVal rfcName As String, ByVal iReqURL As String, ByVal postData As String)
        Dim appid As Integer
        oDataInterface.SAPHTMLResponse2File(iReqURL, fileRequestToR3Request(iReqURL), postData, appid, True, "")
    End Sub
    Private Sub BExBrowserInplace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub AxVBBrowse1_DownloadBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVBBrowse1.DownloadBegin
        RaiseEvent DownloadBegin(Me, New System.EventArgs)
    End Sub
    Private Sub AxVBBrowse1_DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVBBrowse1.DownloadComplete
        BExTrace.WriteLine("download compl")
        RaiseEvent DownloadComplete(Me, New System.EventArgs)
    End Sub
    Private Sub AxVBBrowse1_FileDownload(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent) Handles AxVBBrowse1.FileDownload
        ' Forwards only the cancel flag, in a new event object.
        RaiseEvent FileDownload(Me, New AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent(e.cancel))
    End Sub
    ''' <summary>
    ''' As with DocumentComplete, subscribers receive the URL with Nothing for the frame object.
    ''' </summary>
    Private Sub AxVBBrowse1_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxVBBrowse1.NavigateComplete2
        BExTrace.WriteLine("nav compl")
        RaiseEvent NavigateComplete2(Me, New AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event(Nothing, e.uRL))
    End Sub
    Private Sub AxVBBrowse1_NavigateError(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent) Handles AxVBBrowse1.NavigateError
        ' Forwards URL, frame, status code and cancel flag in a new event object whose originating
        ' object is Nothing.
        RaiseEvent NavigateError(Me, New AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent(Nothing, e.uRL, e.frame, e.statusCode, e.cancel))
    End Sub
    Private Sub AxVBBrowse1_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles AxVBBrowse1.NewWindow2
        RaiseEvent NewWindow2(Me, New AxSHDocVw.DWebBrowserEvents2_NewWindow2Event(Nothing, e.cancel))
    End Sub
    Private Sub AxVBBrowse1_OnFullScreen(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnFullScreenEvent) Handles AxVBBrowse1.OnFullScreen

    End Sub
    Private Sub AxVBBrowse1_OnMenuBar(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnMenuBarEvent) Handles AxVBBrowse1.OnMenuBar

    End Sub
    Private Sub AxVBBrowse1_OnQuit(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVBBrowse1.OnQuit

    End Sub
    Private Sub AxVBBrowse1_OnStatusBar(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnStatusBarEvent) Handles AxVBBrowse1.OnStatusBar

    End Sub
    Private Sub AxVBBrowse1_OnTheaterMode(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnTheaterModeEvent) Handles AxVBBrowse1.OnTheaterMode

    End Sub
    Private Sub AxVBBrowse1_OnVisible(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnVisibleEvent) Handles AxVBBrowse1.OnVisible

    End Sub
    Private Sub AxVBBrowse1_PrivacyImpactedStateChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_PrivacyImpactedStateChangeEvent) Handles AxVBBrowse1.PrivacyImpactedStateChange

    End Sub
    Private Sub AxVBBrowse1_SetSecureLockIcon(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_SetSecureLockIconEvent) Handles AxVBBrowse1.SetSecureLockIcon

    End Sub
    Private Sub AxVBBrowse1_StatusTextChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_StatusTextChangeEvent) Handles AxVBBrowse1.StatusTextChange

    End Sub
    Private Sub AxVBBrowse1_TitleChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent) Handles AxVBBrowse1.TitleChange

    End Sub
    Private Sub AxVBBrowse1_UpdatePageStatus(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_UpdatePageStatusEvent) Handles AxVBBrowse1.UpdatePageStatus

    End Sub
    ''' <summary>
    ''' Builds a new event object from all of e's fields, with Nothing for the originating object,
    ''' and raises it to subscribers.
    ''' </summary>
    Private Sub AxVBBrowse1_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxVBBrowse1.BeforeNavigate2
        Dim ev As New AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event(Nothing, e.uRL, e.flags, e.targetFrameName, e.postData, e.headers, e.cancel)
        RaiseEvent BeforeNavigate2(Me, ev)
        If e.cancel = True Then
        End If
    End Sub
End Class 'BExHTMLBrowser2
End Namespace
