' Wraps an ActiveX web browser control (AxWebBrowser1) in a control class that re-raises many of
' its DWebBrowserEvents2 events with itself as sender and adds its own navigation helpers.
' Navigate holds a single URL in mURLQueue while the control is busy, on the first call, or while
' mQueueTimer is already running. The 100 ms timer tick then sends that URL once the control is
' idle, and a design mode requested with the call is applied on load through mDesignModeQueue. In
' the tunnel modes chosen by BExBrowserInplaceMode, the BeforeNavigate2 handler intercepts
' navigations and has oDataInterface write a response file under mTempDir, which the control then
' loads. mByPass and mValidLegalURL let the control's own navigations to those files through
' without being intercepted again. NavigateWithSSOLogon either navigates directly or first sends
' the browser to a redirect URL built from the connection's Ticket.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

Namespace BExHTMLBrowser

    Public Class BExHTMLBrowser4

        ''' <summary>
        ''' Read by NavigateWithSSOLogon: while False, navigation goes through AttemptTicketRedirect
        ''' instead of straight to the target URL.
        ''' </summary>
        Public mLogonBrowserOK As Boolean
        ''' <summary>
        ''' Compared against BExBrowserInplaceModes in the BeforeNavigate2 interception; the default
        ''' -1 equals ModeBrowser, in which every navigation is left alone.
        ''' </summary>
        Public BExBrowserInplaceMode As Integer = -1
        Public Event OnVisible(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_OnVisibleEvent)

        Public Event CommandStateChanged(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_CommandStateChangeEvent) ' report if toolbar icon shall be enaled or turned off
        Public Event NavigateComplete2 _
            (ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event)
        Public Event FileDownload(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent)
        Private Shared cnttest As Integer = 0
        ''' <summary>
        ''' True until the first Navigate call, so that first call is always routed through the
        ''' queue timer rather than sent to the control directly.
        ''' </summary>
        Private iFirst As Boolean = True
        'XXXSSO DYNAMIC TICKET LOGON VARS
        Private mAttemptingLogon As Boolean
        'XXXEND SSO DYNAMIC TICKET LOGON VARS

        Public Event DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs)

        Public Event TrueContextMenu(ByVal eventSender As Object, _
                                                   ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        Public Event TitleChange _
            (ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent)
        Public Event TrueMouseUp(ByVal eventSender As Object, _
                                                  ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Public Event DownloadBegin(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event DocumentComplete _
             (ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
        Public Event BeforeNavigate2(ByVal sender As Object, _
                                                    ByVal evArgs As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)
        Public Event DialogFinished _
                (ByVal e As Object, ByVal Result As String)
        ''' <summary>
        ''' Prefix for every response file the tunnel modes write; file names are appended by plain
        ''' concatenation, so it must keep its trailing backslash.
        ''' </summary>
        Dim mTempDir As String = "C:\temp\"
        ''' <summary>
        ''' Path of the latest response file; NextNav, NextNav2, DelayExec, DoDialogR3Tunnel and
        ''' getRFCTable overwrite it.
        ''' </summary>
        Dim mFilename As String = ""
        Public Event UpdatePageStatus(ByVal sender As Object, _
                                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_UpdatePageStatusEvent)
        Public Event OnMenuBar(ByVal sender As Object, _
                                                 ByVal e As AxSHDocVw.DWebBrowserEvents2_OnMenuBarEvent)
        Public Event StatusTextChange(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_StatusTextChangeEvent)

        ''' <summary>
        ''' Late-bound under Option Strict Off, so members such as Ticket are resolved only at run
        ''' time; assigned through SAPConnection.
        ''' </summary>
        Protected oConnection As Object
        ''' <summary>
        ''' Replaced with a new instance on each SAPConnection assignment; NextNav, NextNav2 and
        ''' DelayExec call it without a null check, so the connection must be set before a tunnel
        ''' mode navigates.
        ''' </summary>
        Protected oDataInterface As DataInterface
        ''' <summary>
        ''' Set by NavigateWithSSOLogon and read by the ticket redirect fallback and the cookieset
        ''' reload in ModeHTTPDirect; CancelService clears it.
        ''' </summary>
        Protected mTargetServiceURL As String

        Dim pMode As Integer = 0
        Public BodyTAg As mshtml.HTMLDivElementClass

        Public Event SetSecureLockIcon(ByVal sender As Object, _
                                                      ByVal e As AxSHDocVw.DWebBrowserEvents2_SetSecureLockIconEvent)
        Public Event NavigateError _
            (ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent)
        Public Event PrivacyImpactedStateChange(ByVal sender As Object, _
                                                               ByVal e As AxSHDocVw.DWebBrowserEvents2_PrivacyImpactedStateChangeEvent)
        Public Event NewWindow2 _
            (ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event)
        Public Event OnTheaterMode(ByVal sender As Object, _
                                                  ByVal e As AxSHDocVw.DWebBrowserEvents2_OnTheaterModeEvent)
        Public Event OnFullScreen(ByVal sender As Object, _
                                                 ByVal e As AxSHDocVw.DWebBrowserEvents2_OnFullScreenEvent)
        Public Event OnStatusBar(ByVal sender As Object, _
                                                ByVal e As AxSHDocVw.DWebBrowserEvents2_OnStatusBarEvent)
        Public Event BrowserHandleCreated(ByVal sender As Object, ByVal evArgs As System.EventArgs)
        Public Event OnQuit(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' The queue timer is created after InitializeComponent so it can join the designer's
        ''' container when there is one; it stays stopped until Navigate needs it.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()
            If Me.Container Is Nothing Then
                mQueueTimer = New Timer()
            Else
                mQueueTimer = New Timer(Me.Container)
            End If
            mQueueTimer.Interval = 100
            mQueueTimer.Stop()
            ' Runs in addition to Browser_DocumentComplete, which handles the same control event,
            ' so both run on every completed load.
            AddHandler AxWebBrowser1.DocumentComplete, AddressOf theDocument_onload
        End Sub

        ''' <summary>
        ''' A design mode asked for with Navigate is set again once the document has loaded.
        ''' </summary>
        Private Sub theDocument_onload(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
            ' The flag is not cleared here, so every later load also switches design mode on until
            ' a Navigate call passes False.
            If mDesignModeQueue Then
                BrowserDesignMode = True
            End If
        End Sub

        ''' <summary>
        ''' Lets pending window messages run as soon as the control's window handle exists.
        ''' </summary>
        Private Sub Browser_Created(ByVal sender As Object, ByVal evArgs As System.EventArgs) Handles AxWebBrowser1.HandleCreated

            Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Has no Handles clause; when attached, it copies the page title to this control's Text.
        ''' </summary>
        Private Sub Browser_TitleChanged(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent)
            Me.Text = e.text

        End Sub

        ''' <summary>
        ''' Has no Handles clause, unlike AxWebBrowser1_BeforeNavigate2, which raises the same
        ''' public event for every navigation.
        ''' </summary>
        Private Sub Browser_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event)
            MsgBox("before navigate " & e.uRL)
            RaiseEvent BeforeNavigate2(Me, e)

        End Sub
        ''' <summary>
        ''' Re-raises with this control as sender and new event args that carry only the URL, with
        ''' pDisp passed as Nothing.
        ''' </summary>
        Private Sub Browser_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxWebBrowser1.NavigateComplete2
            RaiseEvent NavigateComplete2(Me, New AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event(Nothing, e.uRL))

        End Sub

        ''' <summary>
        ''' Subscribers get only the URL; the original pDisp is replaced by Nothing.
        ''' </summary>
        Private Sub Browser_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles AxWebBrowser1.DocumentComplete
            RaiseEvent DocumentComplete(Me, New AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent(Nothing, e.uRL))

        End Sub
        ''' <summary>
        ''' Shared, so NextFileName numbers files across all instances in the process and two
        ''' browsers never produce the same numbered name.
        ''' </summary>
        Shared psFileCount As Integer = 0

        ''' <summary>
        ''' The target is stored before branching because AttemptTicketRedirect and
        ''' PrepareTicketRedirectURL read it from the field.
        ''' </summary>
        Public Sub NavigateWithSSOLogon(ByVal url As String)

            Me.mTargetServiceURL = url
            If Not Me.mLogonBrowserOK Then
                Me.AttemptTicketRedirect()
            Else
                BExTrace.WriteLine("Browser4 SSOLogon " + Me.mTargetServiceURL)

                AxWebBrowser1.Navigate(Me.mTargetServiceURL)

            End If
        End Sub

        Dim mURLQueue As String  'XXX queue memory when busy and a new navigate call arrives
        Dim mDesignModeQueue As Boolean            'XXX queue memory when busy and a new navigate call arrives
        Private WithEvents mQueueTimer As Timer    'XXXqueue timer to wait when busy

        ''' <summary>
        ''' Only one pending URL is kept. For example, Navigate(a) as the first call is queued
        ''' because iFirst is True; a Navigate(b) 50 ms later overwrites mURLQueue, and the tick
        ''' sends only b.
        ''' </summary>
        Public Sub Navigate(ByVal url As String, Optional ByVal iDesignMode As Boolean = False)
            ' A running queue timer means a URL is already pending, so new calls join the queue
            ' instead of overtaking it.
            If Me.AxWebBrowser1.Busy Or Me.iFirst = True Or mQueueTimer.Enabled Then

                mURLQueue = url
                mDesignModeQueue = iDesignMode
                BExTrace.WriteLine("$Browser4 Navigate busyfirst start timer", url)

                SyncLock mQueueTimer
                    mQueueTimer.Start()
                End SyncLock
            Else
                BExTrace.WriteLine("$Browser4 Navigate :  NotBusyorFirst", url)
                AxWebBrowser1.Navigate2(url)
                ' Stored after the call; theDocument_onload and AxWebBrowser1_NavigateComplete2
                ' apply it once the new document arrives.
                mDesignModeQueue = iDesignMode

            End If
            ' Cleared on both branches, so only the very first call is forced into the queue.
            iFirst = False
        End Sub
        ''' <summary>
        ''' Runs on the UI thread as a Windows Forms timer tick; while the control is busy it does
        ''' nothing and fires again 100 ms later, and once idle it stops the timer and sends the
        ''' queued URL.
        ''' </summary>
        Private Sub QueueTimer_Elapsed(ByVal e As Object, ByVal args As EventArgs) Handles mQueueTimer.Tick

            'RESET TIMER
            SyncLock mQueueTimer
                If (Not Me.AxWebBrowser1.Busy) Then
                    mQueueTimer.Stop()
                    ' Leaves Enabled False so the next Navigate call sees an empty queue and
                    ' navigates directly when the control is idle.
                    mQueueTimer.Enabled = False
                    BExTrace.WriteLine("$Browser4 Navigate Elapsed" + mURLQueue)
                    AxWebBrowser1.Navigate2(mURLQueue)
                End If
            End SyncLock
        End Sub
        ''' <summary>
        ''' Late-bound document object of the hosted control.
        ''' </summary>
        Public ReadOnly Property Document() As Object
            Get
                Return AxWebBrowser1.Document
            End Get
        End Property
        ''' <summary>
        ''' Same behaviour as SetHTMLsafe, including the queued design mode.
        ''' </summary>
        Public Sub SetHTML(ByVal iHTMLString As String, Optional ByVal iDesignMode As Boolean = False)
            SetHTMLsafe(iHTMLString, iDesignMode)
        End Sub
        ''' <summary>
        ''' Writes the HTML to a new scratch .html file and navigates to its URL form, so the
        ''' content goes through Navigate's busy queue and design-mode handling like any other URL.
        ''' </summary>
        Public Sub SetHTMLsafe(ByVal iHTMLString As String, Optional ByVal iDesignMode As Boolean = False)
            Dim ltempfile As String = BExFileServices.GetScratchFilename(".html")

            BExFileServices.StringToFile(ltempfile, iHTMLString)


            BExTrace.WriteLine("$Browser4 sethtmlsafeElapsed" + BExFileServices.ResolveFilenameAsURL(ltempfile))
            Me.Navigate(BExFileServices.ResolveFilenameAsURL(ltempfile), iDesignMode)
        End Sub

        ''' <summary>
        ''' An empty redirect URL means there is no usable ticket; the user then gets a message box
        ''' and the browser goes straight to the target URL.
        ''' </summary>
        Private Sub AttemptTicketRedirect()
            ' PrepareTicketRedirectURL
            Dim aRedirectURL As String = Me.PrepareTicketRedirectURL()
            ' If No Valid Ticket EXIT

            If aRedirectURL.Length > 0 Then
                ' Send Redirector
                mAttemptingLogon = True
                ' mAttemptingLogon is True only for the duration of this Navigate call and is
                ' reset immediately afterwards.
                Me.AxWebBrowser1.Navigate(aRedirectURL)
                mAttemptingLogon = False
            Else
                ' -> send normal formatted TargetServiceURL
                MsgBox("No Ticket")
                Me.AxWebBrowser1.Navigate(Me.mTargetServiceURL)
            End If
        End Sub

        ''' <summary>
        ''' Percent-encodes every character that is not an ASCII letter, using the hex of its UTF-16
        ''' code, so digits and punctuation are escaped too. For example, "a1 " becomes "a%31%20".
        ''' aResult starts as Nothing, so an empty input returns Nothing.
        ''' </summary>
        Private Function URLEscape(ByVal s As String) As String
            Dim charval As Integer
            Dim c As Char
            Dim aResult As String
            Dim charvalhex As String
            Dim oenum As System.CharEnumerator = s.GetEnumerator()
            While oenum.MoveNext

                c = oenum.Current

                ' These are string comparisons, binary unless Option Compare says otherwise, so
                ' only A–Z and a–z pass through; letters such as é sort above "z" and are escaped.
                If (CStr(c) < "A" Or CStr(c) > "Z") And _
                   (CStr(c) < "a" Or CStr(c) > "z") Then
                    charval = AscW(c)
                    charvalhex = Hex(charval)
                    ' Pads single hex digits; a tab (9) gives "9", which becomes "%09". Codes
                    ' above FF keep three or four digits, such as %20AC.
                    If charvalhex.Length < 2 Then charvalhex = "0" & charvalhex

                    ' escape char
                    aResult = aResult & "%" & charvalhex
                Else
                    aResult = aResult & CStr(c)
                End If
            End While
            Return aResult

        End Function
        ''' <summary>
        ''' Returns an empty string when there is no connection, the Ticket is Nothing, or the
        ''' Ticket is empty; AttemptTicketRedirect treats that as having no ticket. Otherwise it
        ''' returns a fixed prefix followed by query parameters.
        ''' </summary>
        Private Function PrepareTicketRedirectURL() As String

            ' No connection -> Can't determine Ticket
            If oConnection Is Nothing Then
                Return ""
            End If

            ' Ticket empty?
            If oConnection.Ticket Is Nothing Then
                ' Not SSO-Logon 
                Return "" '-> refuse connection)
            End If
            ' PREPARE LOGON REDIRECT
            ' ::::::::::::::::::::::

            If oConnection.Ticket = "" Then
                Return "" '-> refuse connection)

            Else
                ' Valid Ticket exists

                ' URL Escape the Ticket
                Dim aEscapedTicket As String = Me.URLEscape(oConnection.Ticket)
                Dim aEscapedService As String = Me.URLEscape(mTargetServiceURL)
                Dim aDefaultRedirectURLPrefix As String = "http://logon.corp.example:50048/sap/public/bsp/sap/public/gf_test/default.htm"
                Dim aTicketRedirectURL As String = aDefaultRedirectURLPrefix

                ' The ticket goes into DATA already escaped by URLEscape, so characters like +, /
                ' and = arrive as %2B, %2F and %3D.
                aTicketRedirectURL = aTicketRedirectURL & "?NAME=MYSAPSSO&DOMAIN=.corp.example" & _
                                                         "&DATA=" & aEscapedTicket

                Return aTicketRedirectURL

            End If

        End Function

        ''' <summary>
        ''' Each assignment builds a fresh DataInterface bound to the new connection, so state held
        ''' by the previous one is not carried over.
        ''' </summary>
        Public Property SAPConnection() As Object
            Get
                Return Me.oConnection
            End Get
            Set(ByVal Value As Object)
                Me.oConnection = Value
                Me.oDataInterface = New DataInterface
                Me.oDataInterface.SAPConnection = Me.oConnection
            End Set
        End Property

        ''' <summary>
        ''' Returns the URL last stored by NavigateWithSSOLogon, typed as Object.
        ''' </summary>
        Public ReadOnly Property TargetServiceURL() As Object
            Get
                Return mTargetServiceURL

            End Get
        End Property
        ''' <summary>
        ''' Hides the control and empties the target URL that the ticket fallback and the cookieset
        ''' reload read.
        ''' </summary>
        Public Sub CancelService()
            Me.Visible = False

            Me.mTargetServiceURL = ""
        End Sub

        ''' <summary>
        ''' Starts a tunnel dialog by mode: ModeRFCTunnel requests a fixed first page through
        ''' NextNav, and ModeRFCTunnel2 calls NextNav2 with an empty URL, which takes its
        ''' first-request path while mFirst is True. Other modes only set mFilename and pMode.
        ''' </summary>
        Public Sub DoDialogR3Tunnel(ByVal url)
            mFilename = mTempDir + "temp.html"
            ' do the redirect

            Select Case BExBrowserInplaceMode
                Case BExBrowserInplaceModes.ModeRFCTunnel
                    Me.NextNav("", "webtest?PAGE=test1")
                Case BExBrowserInplaceModes.ModeRFCTunnel2
                    Me.NextNav2("", "")
            End Select
            pMode = 3
        End Sub
        ''' <summary>
        ''' Yields names like xxxtemp1.html, xxxtemp2.html; ModeHTTPDirect lets mTempDir + "xxx"
        ''' URLs through, so these files are never intercepted in that mode.
        ''' </summary>
        Private Function NextFileName() As String
            psFileCount = psFileCount + 1
            Return "xxxtemp" & psFileCount & ".html"
        End Function
        ''' <summary>
        ''' True only while this class itself navigates to a response file; the tunnel branches of
        ''' the BeforeNavigate2 handler exit while it is set, so that nested navigation is let
        ''' through.
        ''' </summary>
        Dim mByPass As Boolean
        ''' <summary>
        ''' Path of the latest response file; a later navigation to exactly this URL passes the
        ''' tunnel interception unchanged.
        ''' </summary>
        Dim mValidLegalURL As String
        ''' <summary>
        ''' Result text from the data interface, handed to DialogFinished when a request reports a
        ''' commit.
        ''' </summary>
        Dim mResult As String
        ''' <summary>
        ''' Decides per BExBrowserInplaceMode what happens to each navigation; no branch sets
        ''' e.cancel, so the original navigation continues alongside any file this handler loads.
        ''' </summary>
        Private Sub AxWebBrowser1_BeforeNavigate(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxWebBrowser1.BeforeNavigate2

            Dim postdata As Object = e.postData
            Dim url As String = e.uRL

            Select Case Me.BExBrowserInplaceMode
                Case BExBrowserInplaceModes.ModeBrowser
                    ' Plain browser mode: no interception at all.
                    Exit Sub
                Case BExBrowserInplaceModes.ModeHTTPDirect
                    Dim ownUrl As String = mTempDir + "xxx"
                    ' Files this class wrote under mTempDir with the xxx prefix pass untouched.
                    If url.Length >= ownUrl.Length AndAlso url.StartsWith(ownUrl) Then
                        Exit Sub
                    End If

                    ' Matches when the lowercased URL contains finish.htx at any position after
                    ' the first character.
                    If url.ToLower().LastIndexOf("finish.htx") > 0 Then
                        RaiseEvent DialogFinished(Me, "")

                    End If

                    ' Goes through Navigate, so with the control busy the target URL is queued and
                    ' sent by the timer.
                    If url.ToLower.LastIndexOf("cookieset.htx") > 0 Then
                        ' reload
                        Navigate(mTargetServiceURL)

                    End If

                Case BExBrowserInplaceModes.ModeRFCTunnel
                    If Me.mByPass Then
                        Exit Sub
                    End If
                    ' Exact string match against the last response file, so the file's own load
                    ' does not trigger another request.
                    If mValidLegalURL = url Then
                        Exit Sub
                    End If

                    ' NextNav returns False only on a commit, so the dialog ends with the result
                    ' that NextNav stored in mResult.
                    If Not Me.NextNav(postdata, url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If

                Case BExBrowserInplaceModes.ModeRFCTunnel2
                    If Me.mByPass Then
                        Exit Sub
                    End If
                    If mValidLegalURL = url Then
                        Exit Sub
                    End If

                    ' NextNav2 always returns True, so in this mode DialogFinished is not raised
                    ' from here.
                    If Not Me.NextNav2(postdata, url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If
            End Select


        End Sub
        ''' <summary>
        ''' Created lazily by NextNav2OLD (1000 ms) or DelayExec (500 ms), whichever runs first; the
        ''' interval then stays as created for this instance.
        ''' </summary>
        Dim WithEvents mResponseTimer As System.Timers.Timer
        ''' <summary>
        ''' File that reload navigates to again when mResponseTimer elapses; DelayExec sets it to
        ''' its new file just before starting the timer.
        ''' </summary>
        Dim mReload As String
        ''' <summary>
        ''' Re-navigates to the last response file with mByPass set so the interception lets it
        ''' through, then stops the timer, making each Start a one-shot reload.
        ''' </summary>
        Private Sub reload(ByVal sender As Object, _
         ByVal e As System.Timers.ElapsedEventArgs) Handles mResponseTimer.Elapsed
            Me.mByPass = True
            BExTrace.WriteLine(TraceLevel.Verbose, "Browser4 : reload :" & Me.mReload)

            Me.AxWebBrowser1.Navigate(mReload)
            Me.mByPass = False
            mResponseTimer.Stop()
        End Sub

        ''' <summary>
        ''' Has oDataInterface write the response for url and postdata into a new numbered file. A
        ''' positive iCommit ends the dialog: the control hides, the result goes to mResult, and
        ''' False tells the caller to raise DialogFinished. Otherwise it loads the file and returns
        ''' True.
        ''' </summary>
        Private Function NextNav(ByVal postdata As String, ByVal url As String) As Boolean

            mFilename = mTempDir + NextFileName()

            Dim iResult As String
            Dim iCommit As Integer

            Me.oDataInterface.SAPHTMLResponse3File(mFilename, url, postdata, iCommit, True, iResult)

            If iCommit > 0 Then

                Me.Visible = False
                mResult = iResult
                Return False
            End If

            ' The flag surrounds the Navigate call so the BeforeNavigate2 event raised for this
            ' file is not treated as a new request.
            Me.mByPass = True

            AxWebBrowser1.Navigate(mFilename)
            ' Set after loading, so later navigations to this same path pass the equality check.
            mValidLegalURL = mFilename
            Me.mByPass = False


            Return True
        End Function
        ''' <summary>
        ''' Writes iTable to the given file through oDataInterface.TableToFile.
        ''' </summary>
        Private Sub etToFile(ByVal mFilename As String, ByVal iTable As Object)
            Me.oDataInterface.TableToFile(mFilename, iTable)
        End Sub
        ''' <summary>
        ''' Shared by NextNav2 and NextNav2OLD; the first of them to run takes the first-request
        ''' branch and clears it.
        ''' </summary>
        Dim mFirst As Boolean = True
        ''' <summary>
        ''' Synchronous variant of NextNav2 with the same URL filters and first-request branch; it
        ''' writes the response file immediately and arms mResponseTimer to reload that file.
        ''' </summary>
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
            Dim iCommit As Integer
            If mFirst Then
                ' erster request
                mFilename = mTempDir + "temp.html"
                ' request the filename from the filesystem -> we want a new pageid

                Me.oDataInterface.SAPHTMLResponse2File(mFilename, "", "", iCommit, True, "")
                Me.mByPass = True
                Me.AxWebBrowser1.Navigate(mFilename)
                mValidLegalURL = mFilename

                Me.mByPass = False
                mFirst = False
                Return True

            End If
            ' request the filename from the filesystem -> we want a new pageid
            mFilename = mTempDir + Me.NextFileName()
            Dim iResult As String
            Dim iCommit2 As Integer

            Me.oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, iCommit2, True, "")

            If iCommit > 0 Then
                Me.Visible = False
                mResult = iResult

                Return False

            End If

            Me.mByPass = True
            mValidLegalURL = mFilename
            Me.AxWebBrowser1.Navigate(mFilename)

            Me.mByPass = False
            If mResponseTimer Is Nothing Then
                mResponseTimer = New System.Timers.Timer(1000)

            End If
            mReload = mFilename
            mResponseTimer.Enabled = True


            mResponseTimer.Start()
            mValidLegalURL = mFilename


            Return True


        End Function

        Private WithEvents mDelayexec As Timers.Timer
        Private Function NextNav2(ByVal postdata As Object, ByVal url As String) As Boolean

            ' These URLs pass through with True and never reach the data interface.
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
            ' The first request sends empty URL and post data and always writes to the fixed name
            ' temp.html rather than a numbered file.
            If mFirst Then
                ' erster request
                mFilename = mTempDir + "temp.html"
                ' request the filename from the filesystem -> we want a new pageid
                Dim iCommit As Integer

                Me.oDataInterface.SAPHTMLResponse2File(mFilename, "", "", iCommit, True, "")
                Me.mByPass = True
                Me.AxWebBrowser1.Navigate(mFilename)
                mValidLegalURL = mFilename

                Me.mByPass = False
                mFirst = False
                Return True

            End If

            ' Created once with a 60 ms interval and stopped, so only the Start below triggers it.
            If mDelayexec Is Nothing Then
                mDelayexec = New Timers.Timer(60)
                mDelayexec.Stop()
            End If

            ' Holds the previous file only briefly; DelayExec overwrites mReload with its new file
            ' before arming the reload.
            mReload = mFilename
            mUrl = url
            ' mPostdata is a String, so the Object post data is converted on assignment under
            ' Option Strict Off.
            mPostdata = postdata
            ' If NextNav2 runs again within 60 ms, the timer fires once and DelayExec uses only
            ' the latest mUrl and mPostdata.
            mDelayexec.Enabled = True

            mDelayexec.Start()
            Return True


        End Function
        ''' <summary>
        ''' Hand-off fields between NextNav2 and DelayExec.
        ''' </summary>
        Dim mUrl As String
        Dim mPostdata As String
        ''' <summary>
        ''' Runs 60 ms after NextNav2, outside the BeforeNavigate2 call. It stops the timer first so
        ''' it fires once, writes the response into a new numbered file, loads it with mByPass set,
        ''' and arms mResponseTimer to reload the same file.
        ''' </summary>
        Private Sub DelayExec(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mDelayexec.Elapsed
            ' request the filename from the filesystem -> we want a new pageid

            Dim url As String = mUrl
            Dim postdata As String = mPostdata
            mDelayexec.Stop()
            Dim iCommit2 As Integer
            mFilename = mTempDir + Me.NextFileName()

            ' Turns encoded ampersands back into separators before the request; for example,
            ' "p=1%26q=2" becomes "p=1&q=2". The pattern has no special characters, so it matches
            ' literally.
            Dim regex As New System.Text.RegularExpressions.Regex("%26")
            url = regex.Replace(url, "&")


            Me.oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, iCommit2, True, "")

            Me.mByPass = True
            mValidLegalURL = mFilename
            BExTrace.WriteLine(TraceLevel.Verbose, "$Browser4 Elapseddelayexec ", mFilename)

            Me.AxWebBrowser1.Navigate(mFilename)

            Me.mByPass = False
            ' The first creator decides the interval; NextNav2OLD may already have created it with
            ' 1000 ms.
            If mResponseTimer Is Nothing Then
                mResponseTimer = New System.Timers.Timer(500)

            End If

            mReload = mFilename
            mResponseTimer.Enabled = True


            mResponseTimer.Start()
            mValidLegalURL = mFilename

        End Sub

        ''' <summary>
        ''' Writes the first-request response to temp.html and loads it through Navigate, so it
        ''' follows the busy queue, unlike the NextNav paths that call the control directly.
        ''' </summary>
        Private Sub getRFCTable(ByVal rfcName As String, ByVal url As String, ByVal postData As String)

            mFilename = mTempDir + "temp.html"
            ' do the redirect
            Dim iCommit As Integer

            Me.oDataInterface.SAPHTMLResponse2File(mFilename, "", "", iCommit, True, "")

            Me.Navigate(mFilename)
            pMode = 3

        End Sub
        Private Function fileRequestToR3Request(ByVal url As String) As String

            '.......................................
            '+ Compose R3 request from Url for SCMS
            '.......................................
            '   Paradigm: URL = DIRNAME:FILENAME without http seperator
            '   Here: We strip dirname

            Dim aFilePrefixPattern As Regex = _
                New Regex("(?<dir>[^:]+):(?<file>.+)")
            '   Filenames will never contain a colon character...
            Dim aMatch As Match = aFilePrefixPattern.Match(url)
            If aMatch.Success Then
                Return aMatch.Groups("file").Value
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Sends the file part of iReqURL as the request and writes the response to iReqURL itself,
        ''' so the full request string doubles as the output path.
        ''' </summary>
        Private Sub getHTMLResponse(ByVal rfcName As String, ByVal iReqURL As String, ByVal postData As String)

            Dim iCommit As Integer
            ' do the redirect
            Me.oDataInterface.SAPHTMLResponse2File(iReqURL, Me.fileRequestToR3Request(iReqURL), postData, iCommit, True, "")


        End Sub

        Private Sub BExBrowserInplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            Try
            Catch ex As Exception

            End Try
            Try
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Re-raised with this control as sender and fresh empty EventArgs.
        ''' </summary>
        Private Sub AxWebBrowser1_DownloadBegin(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
        Handles AxWebBrowser1.DownloadBegin
            RaiseEvent DownloadBegin(Me, New System.EventArgs())
        End Sub

        Private Sub AxWebBrowser1_DownloadComplete( _
                                    ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
        Handles AxWebBrowser1.DownloadComplete
            RaiseEvent DownloadComplete(Me, New System.EventArgs())
        End Sub
        Private Sub AxWebBrowser1_FileDownload( _
                                    ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent) _
        Handles AxWebBrowser1.FileDownload
            ' Subscribers get a new args object seeded with e.cancel; nothing copies its cancel
            ' value back to e.
            RaiseEvent FileDownload(Me, New AxSHDocVw.DWebBrowserEvents2_FileDownloadEvent(e.cancel))
        End Sub
        Private Sub AxWebBrowser1_NavigateComplete2(ByVal sender As Object, _
                                            ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) _
                                            Handles AxWebBrowser1.NavigateComplete2
            ' Same design-mode check as theDocument_onload, applied here as soon as navigation
            ' completes.
            If mDesignModeQueue Then
                BrowserDesignMode = True
            End If
            RaiseEvent NavigateComplete2(Me, New AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event(Nothing, e.uRL))
        End Sub
        Private Sub AxWebBrowser1_NavigateError(ByVal sender As Object, _
                                            ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent) _
                                            Handles AxWebBrowser1.NavigateError

            ' Forwards URL, frame, status code and cancel in a new args object with pDisp set to
            ' Nothing.
            RaiseEvent NavigateError(Me, New AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent(Nothing, e.uRL, e.frame, e.statusCode, e.cancel))
        End Sub


        Private Sub AxWebBrowser1_NewWindow2( _
                                    ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) _
        Handles AxWebBrowser1.NewWindow2
            RaiseEvent NewWindow2(Me, New AxSHDocVw.DWebBrowserEvents2_NewWindow2Event(Nothing, e.cancel))


        End Sub
        Private Sub AxWebBrowser1_OnFullScreen( _
                                    ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_OnFullScreenEvent) _
        Handles AxWebBrowser1.OnFullScreen

        End Sub
        Private Sub AxWebBrowser1_OnMenuBar( _
                                    ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_OnMenuBarEvent) _
        Handles AxWebBrowser1.OnMenuBar

        End Sub
        Private Sub AxWebBrowser1_OnQuit( _
                                    ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles AxWebBrowser1.OnQuit

        End Sub
        Private Sub AxWebBrowser1_OnStatusBar( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_OnStatusBarEvent) _
                        Handles AxWebBrowser1.OnStatusBar

        End Sub
        Private Sub AxWebBrowser1_OnTheaterMode( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_OnTheaterModeEvent) _
                        Handles AxWebBrowser1.OnTheaterMode

        End Sub
        Private Sub AxWebBrowser1_OnVisible( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_OnVisibleEvent) _
                        Handles AxWebBrowser1.OnVisible

        End Sub
        Private Sub AxWebBrowser1_PrivacyImpactedStateChange( _
                                   ByVal sender As System.Object, ByVal _
                                    e As AxSHDocVw.DWebBrowserEvents2_PrivacyImpactedStateChangeEvent) Handles AxWebBrowser1.PrivacyImpactedStateChange

        End Sub

        Private Sub AxWebBrowser1_SetSecureLockIcon( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_SetSecureLockIconEvent) _
                        Handles AxWebBrowser1.SetSecureLockIcon

        End Sub


        Private Sub AxWebBrowser1_StatusTextChange( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_StatusTextChangeEvent) _
                        Handles AxWebBrowser1.StatusTextChange

            ' Passes the control's original event args through unchanged.
            RaiseEvent StatusTextChange(Me, e)

        End Sub

        Private Sub AxWebBrowser1_TitleChange( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent) _
                        Handles AxWebBrowser1.TitleChange
            RaiseEvent TitleChange(Me, e)

        End Sub
        Private Sub AxWebBrowser1_UpdatePageStatus( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_UpdatePageStatusEvent) _
                        Handles AxWebBrowser1.UpdatePageStatus

            RaiseEvent UpdatePageStatus(Me, e)

        End Sub
        Private Sub AxWebBrowser1_BeforeNavigate2( _
                                   ByVal sender As System.Object, _
                                    ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) _
                        Handles AxWebBrowser1.BeforeNavigate2
            ' Subscribers receive a copy of all fields; the copy's cancel value is not written
            ' back to e.
            Dim evCopy As New AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event(Nothing, e.uRL, e.flags, e.targetFrameName, e.postData, e.headers, e.cancel)
            RaiseEvent BeforeNavigate2(Me, evCopy)

            If e.cancel Then
            End If

        End Sub

        ''' <summary>
        ''' The getter is true when designMode reads "on" in any letter case. The setter first tries
        ''' a direct assignment; if that throws, it waits until the control is no longer busy and
        ''' assigns once more, this time without a handler.
        ''' </summary>
        Public Property BrowserDesignMode() As Boolean
            Get
                Return String.Equals(CStr(AxWebBrowser1.Document.designMode), "ON", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(ByVal value As Boolean)
                Try
                    If Not AxWebBrowser1.Document Is Nothing Then
                        If value Then
                            BExTrace.WriteLine("SetDesignMode ON")
                            AxWebBrowser1.Document.designMode = "ON"
                        Else
                            BExTrace.WriteLine("SetDesignMode OFF")
                            AxWebBrowser1.Document.designMode = "OFF"
                        End If
                    End If
                Catch ex As Exception
                    BExTrace.WriteLine("$ Setting Designmode failed: ")
                    ' Falls through to the busy-wait retry instead of giving up.
                    GoTo lWaitForEditMode
                End Try
                ' A successful first attempt, or one with no document, skips the retry.
                Exit Property

lWaitForEditMode:
                ' Each pass lets pending window messages run and sleeps 20 ms, so loading can
                ' progress on this thread; the number of passes has no limit.
                If AxWebBrowser1.Busy Then
                    BExTrace.WriteLine("Set Designmode " + value.ToString + " BUSY!")
                    Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(20)
                    GoTo lWaitForEditMode
                End If

                ' The retry applies the same document null check as the first attempt.
                If Not AxWebBrowser1.Document Is Nothing Then
                    If value Then
                        BExTrace.WriteLine("SetDesignMode ON")
                        AxWebBrowser1.Document.designMode = "ON"
                    Else
                        BExTrace.WriteLine("SetDesignMode OFF")
                        AxWebBrowser1.Document.designMode = "OFF"
                    End If
                End If
            End Set
        End Property
        Private Sub ocxDHTMLEdit_onmouseup2(ByVal eventSender As Object, _
 ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        End Sub
        ''' <summary>
        ''' Returns the full markup of the document's root element, read through late binding.
        ''' </summary>
        Public Function GetHTML() As String
            Return AxWebBrowser1.Document.documentElement.outerHTML

        End Function
        Public Function LoadFromStream(ByVal stream As System.IO.Stream)
            Dim aDocument As Object = Me.AxWebBrowser1.Document

        End Function
        ''' <summary>
        ''' Turns an MSHTML mouse event into a MouseEventArgs with a click count of 1 at args.x and
        ''' args.y; setting cancelBubble to False lets the event continue to parent elements.
        ''' </summary>
        Public Sub handleMouseUp(ByVal args As mshtml.IHTMLEventObj)
            args.cancelBubble = False
            If args.button = 1 Then
                RaiseEvent TrueMouseUp(Me, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, args.x, args.y, 0))
            Else
                RaiseEvent TrueMouseUp(Me, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, args.x, args.y, 0))
            End If
        End Sub
        ''' <summary>
        ''' Raises TrueContextMenu at the event's x and y after letting the event bubble on.
        ''' </summary>
        Public Function raise_contextmenu(ByVal args As mshtml.IHTMLEventObj) As Boolean
            args.cancelBubble = False
            RaiseEvent TrueContextMenu(Me, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, args.x, args.y, 0))
        End Function
        ''' <summary>
        ''' Command-name strings intended for the ExecCommand(String) overload.
        ''' </summary>
        Public Class EnumSHTMLCOmmand
            Public Const IDM_BOLD As String = "bold"
            Public Const IDM_ITALIC As String = "italic"
            Public Const IDM_JUSTIFYCENTER As String = "justifyCenter"
            Public Const IDM_JUSTIFYGENERAL As String = "justifygeneral"
            Public Const IDM_JUSTIFYLEFT As String = "justifyleft"
            Public Const IDM_JUSTIFYRIGHT As String = "justifyright"
            Public Const MultipleSelection As String = "MultipleSelection"

        End Class

        ''' <summary>
        ''' Values for BExBrowserInplaceMode: -1 leaves navigation alone, 0 checks the finish.htx
        ''' and cookieset.htx markers, 1 routes through NextNav, and 2 routes through NextNav2.
        ''' </summary>
        Public Enum BExBrowserInplaceModes As Integer
            ModeBrowser = -1
            ModeHTTPDirect = 0
            ModeRFCTunnel = 1
            ModeRFCTunnel2 = 2
        End Enum

#Region "Code from CodeProject"
        ''' <summary>
        ''' Runs the command on the current document; on an exception it traces it and returns
        ''' Nothing.
        ''' </summary>
        Public Function ExecCommand(ByVal theCommand As String) As Object
            Try
                Return AxWebBrowser1.Document.execCommand(theCommand)
            Catch ex As Exception
                BExTrace.WriteException("ExecCommand failed " + theCommand, ex)
            End Try

        End Function

        ''' <summary>
        ''' Passes the show-UI flag and the value argument through to the document's execCommand;
        ''' failures are traced with the arguments and return Nothing.
        ''' </summary>
        Public Function ExecCommand(ByVal theCommand As String, ByVal iUI As Boolean, ByVal Args As String) As Object


            Try
                Return AxWebBrowser1.Document.execCommand(theCommand, iUI, Args)
            Catch ex As Exception
                BExTrace.WriteException("ExecCommand failed " + theCommand + " Args: " + Args, ex)
            End Try
        End Function

        ''' <summary>
        ''' Uses the number's decimal text as the command name; exceptions are discarded without
        ''' tracing, and Nothing is returned.
        ''' </summary>
        Public Function ExecCommand(ByVal theCommand As Integer) As Object

            Try
                Return AxWebBrowser1.Document.execCommand(theCommand.ToString)
            Catch ex As Exception
            End Try
        End Function

#End Region
    End Class


End Namespace
