' Hosts a browser control and runs a dialog in it, reporting the outcome to the caller through
' DialogFinished. In ModeHTTPDirect the browser fetches pages itself, optionally via a ticket
' redirect first, and AxVBBrowse1_BeforeNavigate watches for finish URLs. In the three tunnel
' modes the same handler intercepts each navigation and passes the request to oDataInterface,
' which writes a response into a file under mTempDir, and the browser is then pointed at that
' local file. mByPass and mValidLegalURL keep the control's own navigations to those files from
' being intercepted again. SAPConnection must be set before tunnelling, because its setter creates
' oDataInterface.
Option Explicit On

Namespace BExHTMLBrowser
    Public Class BExHTMLBrowserInplace
        ' report back to the page that called us
        Public Event DialogFinished(ByVal e As Object, ByVal Result As String)

        ''' <summary>
        ''' Zero makes NavigateWithSSOLogon go through the ticket redirect; any other value
        ''' navigates straight to the target.
        ''' </summary>
        Public mLogonBrowserOK As Integer
        ''' <summary>
        ''' Chooses which branch of AxVBBrowse1_BeforeNavigate and DoDialogR3Tunnel runs.
        ''' </summary>
        Public BExHTMLBRowserInplaceMode As Integer = BExHTMLBrowserInplaceModes.ModeHTTPDirect

        Private mAttemptingLogon As Boolean 'Will be made true when some logon is being done.
        Private mTempDir As String = "C:\temp\"
        Private mFilename As String = ""
        Protected oConnection As Object
        Protected oDataInterface As DataInterface
        Protected mTargetServiceURL As String

        Private pMode As Int32 = 0
        ''' <summary>
        ''' A navigation starting with this text ends a ModeHTTPDirect dialog; text after its single
        ''' '?' becomes the result.
        ''' </summary>
        Public FinishString As String = "C:/SONICHT"
        ''' <summary>
        ''' Set True around the control's own Navigate calls so that AxVBBrowse1_BeforeNavigate
        ''' returns at once in the tunnel modes.
        ''' </summary>
        Private mByPass As Boolean

        ''' <summary>
        ''' Local file the control last loaded itself; a BeforeNavigate2 for exactly this URL is
        ''' ignored.
        ''' </summary>
        Private mValidLegalURL As String
        Private mResult As String 'the result of the dialogue
        Private mReload As String

        ''' <summary>
        ''' True until NextNav2 (or NextNav2OLD) has served the first page, which goes to the fixed
        ''' temp.html.
        ''' </summary>
        Private mFirst As Boolean = True ' first response!

        ''' <summary>
        ''' In NextNav2 a URL starting with this ends the dialog and the whole URL becomes the
        ''' result.
        ''' </summary>
        Public TerminateURLPrefix As String = "novaliddata"
        ''' <summary>
        ''' In NextNav2 a URL containing this after position 0 ends the dialog and the post data
        ''' becomes the result.
        ''' </summary>
        Public TerminateURLInfix As String = "TABLE_CHANGE_BLOCK%26BLOCK=5%26"
        ''' <summary>
        ''' If not empty, NextNav2 fetches this URL into "temp.htmlno" before the first page.
        ''' </summary>
        Public PreURL As String = ""

        Public Enum BExHTMLBrowserInplaceModes
            ModeHTTPDirect = 0
            ModeRFCTunnel = 1
            ModeRFCTunnel2 = 2
            ModeRFCTunnelGeneric = 3
        End Enum

        ''' <summary>
        ''' Shared by every instance, so file names stay distinct across instances.
        ''' </summary>
        Private Shared psFileCount As Integer = 0

        Public Sub New()
            MyBase.New()

            InitializeComponent()

        End Sub

        ''' <summary>
        ''' Remembers the target so the redirect and cookieset.htx handling can navigate to it
        ''' later.
        ''' </summary>
        Public Sub NavigateWithSSOLogon(ByVal url As String)
            mTargetServiceURL = url
            If mLogonBrowserOK = 0 Then
                AttemptTicketRedirect()
            Else
                Me.AxVBBrowse1.Navigate(mTargetServiceURL)
            End If
        End Sub

        Public Sub Navigate(ByVal url As String)
            BExTrace.WriteLine("Browser NextNav " & url)
            Me.AxVBBrowse1.Navigate(url)
        End Sub

        ''' <summary>
        ''' Falls back to navigating the target directly, after a message box, when no ticket URL
        ''' can be built.
        ''' </summary>
        Private Sub AttemptTicketRedirect()
            Dim tempUrl As String
            tempUrl = PrepareTicketRedirectURL()

            If tempUrl.Length > 0 Then
                ' mAttemptingLogon is True only for the duration of the Navigate call.
                mAttemptingLogon = True
                Me.AxVBBrowse1.Navigate(tempUrl)
                mAttemptingLogon = False
            Else
                MsgBox("No Ticket")
                Me.AxVBBrowse1.Navigate(mTargetServiceURL)
            End If
        End Sub

        ''' <summary>
        ''' Letters pass through and every other character becomes '%' plus its hex code, digits
        ''' included: "a1" gives "a%31" since AscW("1") is 49, hex 31. Codes below 16 get a leading
        ''' zero, e.g. tab gives "%09". Empty input returns Nothing because pReturn is never
        ''' assigned.
        ''' </summary>
        Private Function URLEscape(ByVal s As String) As String
            Dim c As Char
            Dim p As Integer
            Dim pPart As String
            Dim pReturn As String

            For Each c In s
                If c < "A" Or c > "Z" And c < "a" Or c > "z" Then
                    p = AscW(c)
                    pPart = Hex(p)
                    If pPart.Length < 2 Then
                        pPart = "0" + pPart
                    End If
                    pReturn += "%" + pPart
                Else
                    pReturn += c
                End If
            Next
            Return pReturn
        End Function

        ''' <summary>
        ''' Returns "" when there is no connection or its Ticket is Nothing or empty; otherwise
        ''' builds the redirect URL with the escaped ticket in DATA.
        ''' </summary>
        Private Function PrepareTicketRedirectURL() As String
            If oConnection Is Nothing Then
                Return ""
            End If

            If oConnection.Ticket Is Nothing Then
                Return ""
            End If

            If oConnection.Ticket = "" Then
                Return ""
            Else
                Dim pTicketEscaped As String
                Dim pTargetEscaped As String
                pTicketEscaped = URLEscape(CStr(oConnection.Ticket))
                pTargetEscaped = URLEscape(mTargetServiceURL)

                Dim oNewURL As String
                oNewURL = "http://ticketserver.corp.example:50048/sap/public/bsp/sap/public/gf_test/default.htm"
                oNewURL = oNewURL & "?NAME=MYSAPSSO&DOMAIN=.corp.example&DATA=" + pTicketEscaped
                Return oNewURL
            End If

        End Function

        ''' <summary>
        ''' Each assignment replaces oDataInterface with a new one bound to the given connection.
        ''' </summary>
        Public Property SAPConnection() As Object
            Get
                Return oConnection
            End Get

            Set(ByVal Value As Object)
                oConnection = Value
                oDataInterface = New DataInterface
                oDataInterface.SAPConnection = oConnection
            End Set
        End Property

        Public ReadOnly Property TargetServiceURL() As Object
            Get
                Return mTargetServiceURL
            End Get
        End Property

        ''' <summary>
        ''' Hides the control and clears the target so later cookieset.htx handling navigates to an
        ''' empty URL.
        ''' </summary>
        Public Sub CancelService()
            Me.Visible = False
            mTargetServiceURL = ""
        End Sub

        ''' <summary>
        ''' Starts the tunnel dialog for the current mode; ModeHTTPDirect does nothing here. With
        ''' mFirst still True, ModeRFCTunnelGeneric's call takes NextNav2's first-page branch and
        ''' loads url into temp.html.
        ''' </summary>
        Public Sub DoDialogR3Tunnel(ByVal url)
            mFilename = mTempDir & "temp.html"
            Select Case BExHTMLBRowserInplaceMode
                Case BExHTMLBrowserInplaceModes.ModeRFCTunnel
                    NextNav("", "webtest?PAGE=test1")
                Case BExHTMLBrowserInplaceModes.ModeRFCTunnel2
                    NextNav2("", "")
                Case BExHTMLBrowserInplaceModes.ModeRFCTunnelGeneric
                    NextNav2("", url)
            End Select
            pMode = BExHTMLBrowserInplaceModes.ModeRFCTunnelGeneric
        End Sub

        ''' <summary>
        ''' First call returns "xxxtemp1.html", the next "xxxtemp2.html", and so on.
        ''' </summary>
        Private Function NextFileName() As String
            psFileCount += +1
            NextFileName = "xxxtemp" & psFileCount & ".html"
        End Function

        ''' <summary>
        ''' BeforeNavigate2 fires for user clicks and for the control's own Navigate calls; the
        ''' latter are filtered through mByPass and mValidLegalURL.
        ''' </summary>
        Private Sub AxVBBrowse1_BeforeNavigate(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxVBBrowse1.BeforeNavigate2
            Dim postdata As Object = e.postData
            Dim url As String = e.uRL
            Select Case BExHTMLBRowserInplaceMode
                'first case: Normal HTTP based access via SSO
                Case BExHTMLBrowserInplaceModes.ModeHTTPDirect
                    Dim xReload As String = mTempDir & "xxx"
                    ' Local files named by NextFileName begin with mTempDir & "xxx" and need no
                    ' handling here.
                    If url.Length >= xReload.Length AndAlso url.StartsWith(xReload) Then
                        ' ok do nothing, we might get events from here
                        Exit Sub
                    Else
                        ' if we get there we have a new URL and have to tell the caller
                        ' about the results of the users activities so far
                        If url.StartsWith(FinishString) Then
                            Dim pResult As String = ""
                            ' the real Result is appended after the ? of the finish URL
                            If url.Split(New Char() {Chr(63)}).Length = 2 Then
                                pResult = url.Split(New Char() {Chr(63)})(1)
                            End If
                            RaiseEvent DialogFinished(Me, pResult)
                        End If
                    End If
                    ' LastIndexOf > 0 means a match at the very start of the URL does not count.
                    If url.ToLower.LastIndexOf("finish.htx") > 0 Then
                        RaiseEvent DialogFinished(Me, "")
                    End If
                    ' Once the cookie page has loaded, carries on to the remembered target.
                    If url.ToLower.LastIndexOf("cookieset.htx") > 0 Then
                        Navigate(mTargetServiceURL)
                    End If

                Case BExHTMLBrowserInplaceModes.ModeRFCTunnel
                    If mByPass Then Exit Sub

                    If mValidLegalURL = url Then ' just to make filechanges for different targets in one file dialog solid as a rock.
                        Exit Sub
                    End If

                    ' NextNav returning False means the server reported an error, which here is
                    ' the dialog's end; mResult holds its result.
                    If Not NextNav(postdata, url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If
                Case BExHTMLBrowserInplaceModes.ModeRFCTunnel2

                    If mByPass Then Exit Sub

                    If mValidLegalURL = url Then ' just to make filechanges for different targets in one file dialog solid as a rock.
                        Exit Sub
                    End If

                    If Not NextNav2(postdata, url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If

                Case BExHTMLBrowserInplaceModes.ModeRFCTunnelGeneric
                    ' the generic dialog tunnel

                    If mByPass Then Exit Sub
                    If mValidLegalURL = url Then ' just to make filechanges for different targets in one file dialog solid as a rock.
                        Exit Sub
                    End If

                    If Not NextNav2(postdata, url) Then
                        RaiseEvent DialogFinished(Me, mResult)
                    End If
            End Select
        End Sub

        Private WithEvents mResponseTimer As System.Timers.Timer

        ''' <summary>
        ''' Loads the last written response file a second time under mByPass, then stops so it runs
        ''' once per Start.
        ''' </summary>
        Private Sub reload(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mResponseTimer.Elapsed
            mByPass = True
            Me.AxVBBrowse1.Navigate(mReload)
            mByPass = False
            mResponseTimer.Stop()
        End Sub

        ''' <summary>
        ''' Each step gets a fresh file name, so the browser never reloads a stale copy. pError and
        ''' pResult are read after the call, and pError above zero ends the dialog with pResult as
        ''' its result.
        ''' </summary>
        Private Function NextNav(ByVal postdata As String, ByVal url As String) As Boolean
            Dim pError As Integer
            Dim pResult As String
            mFilename = mTempDir & NextFileName()
            'in case we need more to walk the tree further down or browse around
            oDataInterface.SAPHTMLResponse3File(mFilename, url, postdata, pError, True, pResult)
            If pError > 0 Then
                ' this is the "normal exit" out of the looper.
                Me.Visible = False
                mResult = pResult
                Return False
            End If
            mByPass = True

            Me.AxVBBrowse1.Navigate(mFilename)
            mValidLegalURL = mFilename
            mByPass = False

            Return True
        End Function

        ''' <summary>
        ''' Passes the table straight to oDataInterface.TableToFile.
        ''' </summary>
        Private Sub etToFile(ByVal mFilename As String, ByVal iTable As Object)
            oDataInterface.TableToFile(mFilename, iTable)
        End Sub

        Private Function NextNav2OLD(ByVal postdata As String, ByVal url As String) As Boolean
            Dim pError As Integer
            Dim pResult As String
            ' Blank pages, script links and the local error page are let through without a server
            ' request.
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

            ' The first page is fetched with empty URL and post data into the fixed temp.html.
            If mFirst Then
                mFilename = mTempDir & "temp.html"
                oDataInterface.SAPHTMLResponse2File(mFilename, "", "", pError, True, "")
                mByPass = True

                Me.AxVBBrowse1.Navigate(mFilename)
                mValidLegalURL = mFilename
                mByPass = False
                mFirst = False
                Return True
            End If

            mFilename = mTempDir & NextFileName()
            'in case we need more to walk the tree further down or browse around
            oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, 0, True, "")
            If pError > 0 Then
                ' this is the "normal exit" out of the looper.
                Me.Visible = False
                mResult = pResult
                Return False
            End If
            mByPass = True
            mValidLegalURL = mFilename
            Me.AxVBBrowse1.Navigate(mFilename)
            mByPass = False
            ' The timer is created once and reused; which method creates it sets its interval.
            If mResponseTimer Is Nothing Then
                mResponseTimer = New System.Timers.Timer(1000)
            End If
            mReload = mFilename
            mResponseTimer.Enabled = True
            mResponseTimer.Start()
            mValidLegalURL = mFilename

            Return True
        End Function

        Private WithEvents mDelayexec As System.Timers.Timer

        ''' <summary>
        ''' Returning False ends the dialog with mResult set; True lets the browser continue. After
        ''' the first page, requests are not fetched here but saved in mUrl and mPostdata for
        ''' DelayExec, which runs 60 ms later on a timer.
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

            If url.StartsWith(Me.TerminateURLPrefix) Then
                mResult = url
                Return False
            End If

            ' IndexOf > 0, so a URL that starts with the infix does not end the dialog.
            If url.IndexOf(Me.TerminateURLInfix) > 0 Then
                mResult = postdata
                Return False
            End If
            Dim pError As Integer

            If mFirst Then
                mFilename = mTempDir & "temp.html"
                If PreURL <> "" Then
                    oDataInterface.SAPHTMLResponse2File(mFilename & "no", PreURL, "", pError, True, "")
                End If

                oDataInterface.SAPHTMLResponse2File(mFilename, url, "", pError, True, "")
                mByPass = True
                Me.AxVBBrowse1.Navigate(mFilename)
                mValidLegalURL = mFilename
                mByPass = False
                mFirst = False
                Return True
            Else
                ' mfilename already found
            End If

            ' Created stopped, so only the Start below triggers DelayExec.
            If mDelayexec Is Nothing Then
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
        Dim mUrl As String
        Dim mPostdata As String

        ''' <summary>
        ''' Runs the request that NextNav2 deferred, reading the values it saved.
        ''' </summary>
        Private Sub DelayExec(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mDelayexec.Elapsed
            Dim url As String = mUrl
            Dim postdata As String = mPostdata

            ' Stopped first so the 60 ms timer fires once per deferred request.
            mDelayexec.Stop()
            mFilename = Me.mTempDir + NextFileName()
            ' the real version should only have one #
            ' this is for backward compatibility...
            Dim re As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("%26")
            ' "%26" is replaced with '&' and "%23" with Chr(23) before the request is made.
            url = re.Replace(url, "&")
            re = New System.Text.RegularExpressions.Regex("%23")
            url = re.Replace(url, Chr(23))
            Dim pError As Integer

            'in case we need more to walk the tree further down or browse around
            Me.oDataInterface.SAPHTMLResponse2File(mFilename, url, postdata, pError, True, "")
            mByPass = True
            mValidLegalURL = mFilename
            Me.AxVBBrowse1.Navigate(mFilename)
            mByPass = False
            ' Interval is 500 ms only if this creates the timer; NextNav2OLD creates it with 1000
            ' ms.
            If mResponseTimer Is Nothing Then
                mResponseTimer = New System.Timers.Timer(500)
            End If
            mReload = mFilename
            mResponseTimer.Enabled = True
            mResponseTimer.Start()
            mValidLegalURL = mFilename

        End Sub

        ''' <summary>
        ''' Ignores its arguments: it fetches with an empty URL into temp.html, shows it, and
        ''' switches pMode to the generic tunnel.
        ''' </summary>
        Private Sub getRFCTable(ByVal rfcName As String, ByVal url As String, ByVal postData As String)
            'will be much more involved in final version.
            mFilename = mTempDir & "temp.html"
            oDataInterface.SAPHTMLResponse2File(mFilename, "", "", 0, True, "")
            Navigate(mFilename)
            pMode = BExHTMLBrowserInplaceModes.ModeRFCTunnelGeneric
        End Sub

        ''' <summary>
        ''' Everything after the first colon is returned, e.g. "C:\temp\a.html" gives
        ''' "\temp\a.html"; with no colon, Nothing.
        ''' </summary>
        Private Function fileRequestToR3Request(ByVal url As String) As String
            Dim m As System.Text.RegularExpressions.Match
            Dim r As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("(?<dir>[^:]+):(?<file>.+)")
            m = r.Match(url)
            If m.Success Then
                Return m.Groups("file").Value
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' The response is written to the requested path itself, and the server request uses that
        ''' path with its drive prefix removed.
        ''' </summary>
        Private Sub getHTMLResponse(ByVal rfcName As String, ByVal iReqURL As String, ByVal postData As String)
            ' here we run the access against a table based request.
            Dim iError As Integer
            oDataInterface.SAPHTMLResponse2File(iReqURL, fileRequestToR3Request(iReqURL), postData, iError, True, "")
        End Sub

        Private Sub BExHTMLBRowserInplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub
    End Class
End Namespace
