Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExException
Imports SAP.Connector
Imports dramevel.bi.et.Communication.SUNI
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports System.Collections.Specialized
Imports dramevel.bi.et.Communication.RZX0
Imports SAPLogonCtrl


''' <summary>Holds a non-terminated SAP connection to a BW system. 
''' </summary>
Public Class BExSAPConnection

    '---------------------------------------------------------------------------
#Region "Meaningful constants"

    ''' <summary>The paremter which should be used in GET_SYSTEM_INFORMATION to specify the frontend tool</summary>
    Public Const C_FRONTEND_TOOL As String = "FRONTEND_TOOL"
    ''' <summary>The paremter which should be used in GET_SYSTEM_INFORMATION to specify the frontend tool version</summary>
    Public Const C_FRONTEND_TOOL_VERSION As String = "FRONTEND_TOOL_VERSION"

#End Region

    '---------------------------------------------------------------------------
#Region "Data fields"
    ''' <summary>the current connection</summary>
    Private mConnection As SAPConnection

    ''' <summary>holds the result of the last RSR_SYSTEM_INFORMATION call</summary>
    Private mSystemInfo As MEMBERS
    ''' <summary>A collecetion of system properties</summary>
    Private mProperties As StringDictionary = New StringDictionary()

    Friend pControlTexts As RZX0.RSZ_X_CONTROL_TEXTTable

    ''' <summary>the underlying Com Connection</summary>
    ''' <remarks>This exists only for compatibility reasons.
    ''' Once all projects are moved to .NET, this attribute can be removed.</remarks>
    Private mComConnection As Object
    ''' <summary>
    ''' This decides how Close ends the session: by COM logoff when True, or by
    ''' mConnection.Close when False.
    ''' </summary>
    Private mSetViaHandle As Boolean = False

    ''' <summary>Object used for locking this connection</summary>
    Public LockObject As Object
#End Region

    '---------------------------------------------------------------------------
#Region "Constructors / Destructors"
    ''' <summary>An empty Destination; the session comes later through SetCOMConnection.</summary>
    Friend Sub New()
        Me.New(New SAP.Connector.Destination)
    End Sub

    ''' <summary>Kontruktor der privat aufgerufen wird aus dem Kreierer</summary>
    ''' <param name="iDest">SAPConnection to use</param>
    Friend Sub New(ByVal iDest As SAP.Connector.Destination)
        mConnection = New SAPConnection(iDest)
        ' Locking on LockObject therefore locks this instance itself, unless a caller assigns
        ' a different object.
        LockObject = Me
    End Sub

    Friend Sub New(ByVal iConnString As String)
        mConnection = New SAPConnection(iConnString)
        LockObject = Me
    End Sub

    ''' <summary>
    ''' This constructor presets mSystemInfo so the properties answer without a server call. A
    ''' later GetSystemInformation overwrites it.
    ''' </summary>
    Friend Sub New(ByVal iDest As SAP.Connector.Destination, ByVal iSystemInfoSimulated As MEMBERS)
        mConnection = New SAPConnection(iDest)
        Me.mSystemInfo = iSystemInfoSimulated
        LockObject = Me
    End Sub
#End Region

    '---------------------------------------------------------------------------
#Region "Open/Close"

    ''' <summary>returns the underlying com object</summary>
    ''' <remarks>obviously, this exists only for supporting old com based code.</remarks>
    Public ReadOnly Property ComConnection() As Object
        Get
            ' This is Nothing unless SetCOMConnection was called, and Close sets it back to
            ' Nothing.
            Return mComConnection
        End Get
    End Property

    ''' <summary>Opens a non-terminated SAP connection to a BW system. 
    ''' </summary>
    ''' <remarks>
    ''' Called by the factory class only.
    ''' </remarks>
    Friend Sub Open()
        Dim lRetCode As Integer = mConnection.Open()
        ' Structure validation is switched on only after the connection is open.
        ' SetCOMConnection sets it the same way on the handle path.
        mConnection.ShouldValidateRfcStructure = True
    End Sub

    ''' <summary>
    ''' Sets the ComCOnnection based on a COM-Connection of SAP Logon Control
    ''' </summary>
    ''' <remarks>
    ''' By setting the ComConnection, the NETConnection is also created. Both are active,
    ''' but the logoff is only done by the COM connection.
    ''' </remarks>
    ''' <param name="iComConnection"></param>
    Friend Sub SetCOMConnection(iComConnection As _CSAPLogonConnection)


        ' This adopts the RFC handle of an already logged-on COM connection instead of opening
        ' a new one. mSetViaHandle then makes Close log off through COM and not through
        ' mConnection.Close.
        mConnection.RfcHandle = iComConnection.ConnectionHandle
        mConnection.ShouldValidateRfcStructure = True
        Me.mComConnection = iComConnection
        mSetViaHandle = True

    End Sub

    ''' <summary>
    ''' This function read the system information and is able to check whether the version is valid.
    ''' </summary>
    ''' <remarks>
    ''' It throws a FOREIGN_SYSTEM exception (-112)if the system is not a BW system.
    ''' See the GetSystemInformation method for details.
    ''' </remarks>
    Public Sub ObtainSystemInformationandCheckVersion(Optional ByRef iToolVersionMapping As Hashtable = Nothing, Optional ByVal iKeepStatisticInfo As Boolean = False, Optional ByVal iDebugLevel As BExDebugLevel = BExDebugLevel.useDefault)

        Dim lStarted As Long

        'Obtain Portal Info e.g.
        Try
            lStarted = DateTime.Now.Ticks
            ' Exceptions from loading, including ForeignSystem, are traced and passed on to
            ' the caller.
            Me.GetSystemInformation(iToolVersionMapping, iKeepStatisticInfo, iDebugLevel)
        Catch myex As Exception
            BExTrace.WriteException("GetSystemInformation failed: ", myex)
            Throw myex
        End Try


        ' This runs after GetSystemInformation because ServerVersion and BWLanguage read
        ' mSystemInfo filled there. In this class pControlTexts is filled only by the 3.x
        ' path.
        lStarted = DateTime.Now.Ticks
        'Check whether we're on a new version of BW
        BExTextPool.CheckAfterLogin(ServerVersion, BWLanguage, Me.pControlTexts)

    End Sub


    ''' <summary>Closes an existing SAP connection to a BW system.</summary>
    ''' <remarks>
    ''' Called by the factory class only.
    ''' </remarks>
    Friend Sub Close()
        If Not mConnection Is Nothing Then
            If mSetViaHandle Then

                ' The handle belongs to the COM logon. Zeroing it first means the .NET object
                ' no longer refers to it when Logoff ends the session and when Dispose runs
                ' below.
                mConnection.RfcHandle = 0

                If Not Me.mComConnection Is Nothing Then
                    Try
                        ' A COMException from Logoff is only traced, so the rest of the close
                        ' still runs. Other exception types leave this method.
                        mComConnection.Logoff()
                    Catch ex As System.Runtime.InteropServices.COMException
                        Trace.WriteLine("BExSAPConnection.Close: " & ex.Message)
                    End Try
                    mComConnection = Nothing
                End If
            Else
                mConnection.Close()
            End If
            mConnection.Dispose()
            ' After this, a second Close does nothing. Members that read mConnection directly,
            ' such as TraceInfoStringLong and BytesTransferred, throw.
            mConnection = Nothing
        End If
    End Sub

#End Region

    '---------------------------------------------------------------------------
#Region "Getter for properties"
    'Get the SAPConnection object. Used to call Function exists check
    Public ReadOnly Property Connection() As SAPConnection
        Get
            Return mConnection
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if a SAPLogon was done via GUI (instead of frontend application).
    ''' </summary>
    Public ReadOnly Property IsGUIAttached() As Boolean
        Get
            ' On the 3.x path this is always "X".
            Return (mSystemInfo.GUI_ATTACHED = "X")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW system connected to.</summary>
    ''' <returns>BW System</returns>

    Public ReadOnly Property BWSystem() As String
        Get
            BWSystem = mSystemInfo.SYSID
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW logical system name on which the user logged on</summary>
    ''' <returns>BW Log-Sys Name</returns>
    'Jira Ticket BCPI_TC-108
    Public ReadOnly Property BWLogSystemName() As String
        Get
            BWLogSystemName = mSystemInfo.LOG_SYS_NAME
        End Get
    End Property


    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW user logged on.</summary>
    ''' <returns>BW User in uppercase </returns>
    Public ReadOnly Property BWUser() As String
        Get
            BWUser = mSystemInfo.BWUSER
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW client logged on.</summary>
    ''' <returns>BW Client</returns>
    Public ReadOnly Property BWClient() As String
        Get
            BWClient = mSystemInfo.CLIENT
        End Get
    End Property

    ''' <summary>Returns the BW client logged on as integer</summary>
    ''' <returns>BW Client</returns>
    Public ReadOnly Property BWClientInteger() As Integer
        Get
            ' This is an implicit string-to-Integer conversion. "090" gives 90, a Nothing
            ' client gives 0, and a non-numeric client throws InvalidCastException.
            Return BWClient
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW language logged on.</summary>
    ''' <returns>BW Language</returns>
    Public ReadOnly Property BWLanguage() As String
        Get
            BWLanguage = mSystemInfo.LANGU
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW host system logged on.</summary>
    ''' <returns>BW Host</returns>
    Public ReadOnly Property BWHost() As String
        Get
            BWHost = mSystemInfo.HOST
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if folders should be shown.</summary>
    Public ReadOnly Property ShowFolders() As Boolean
        Get
            ' Any non-empty value counts as set. Nothing compares equal to "", so a missing
            ' value gives False.
            ShowFolders = (mSystemInfo.SHOW_FOLDERS <> "")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if history should be shown in the inbox.</summary>
    Public ReadOnly Property ShowHistory() As Boolean
        Get
            ShowHistory = (mSystemInfo.SHOW_HISTORY <> "")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if the CTO dialog is active.</summary>
    Public ReadOnly Property CTODlgActive() As Boolean
        Get
            CTODlgActive = (mSystemInfo.CTO_DLG_ACTIVE <> "")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if the language is a right-to-left language (e.g. Arabic)</summary>
    Public ReadOnly Property BWisRTLLanguage() As Boolean
        Get
            BWisRTLLanguage = (mSystemInfo.NLS_BIDI_PAGE = "R")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if the system is a content system (CCMS).</summary>
    Public ReadOnly Property BWIsContentSystem() As Boolean
        Get
            BWIsContentSystem = (mSystemInfo.IS_CONTENT_SYSTEM = "X")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if the system is a SAP system or if this information is missing.</summary>
    Public ReadOnly Property BWIsSAPSystem() As Boolean
        Get
            ' In VB a Nothing string compares equal to "", so a missing category also counts
            ' as an SAP system.
            If mSystemInfo.SYSTEM_CATEGORY <> "SAP" AndAlso mSystemInfo.SYSTEM_CATEGORY <> "" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    '---------------------------------------------------------------------------
    ''' <summary>Returns true if the system is a customer or not classified system.</summary>
    Public ReadOnly Property BWIsCustomerSystem() As Boolean
        Get
            BWIsCustomerSystem = (mSystemInfo.SYSTEM_CATEGORY = "CUS")
        End Get
    End Property
    '---------------------------------------------------------------------------
    ''' <summary>Returns true if PFCG roles can be changed in the web.</summary>
    Public ReadOnly Property CanChangePFCGRoles() As Boolean
        Get
            CanChangePFCGRoles = (mSystemInfo.CAN_CHANGE_PFCG_ROLES = "X")
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns true if system changes are allowed or if this information is missing.</summary>
    Public ReadOnly Property IsSystemChangeable() As Boolean
        Get

            ' An absent element leaves the field Nothing, which counts as changeable. An empty
            ' string counts as not changeable. The 3.x path never sets this field, so it
            ' reports True there.
            If Me.mSystemInfo.IS_SYSTEM_CHANGEABLE Is Nothing Then
                Return True
            Else

                Return (mSystemInfo.IS_SYSTEM_CHANGEABLE = "X")
            End If
        End Get
    End Property


    ''' <summary> Returns the decimal separator used in numbers </summary>
    ''' <remarks>Introduced to allow consistency in exporting formatted data.</remarks>
    Public ReadOnly Property NumberDecimalSeperator() As String
        Get
            ' The server's separator is used only from "70017" (7.00) or "70117" (7.01 and
            ' later) and only when the field was delivered. Otherwise the current thread
            ' culture applies.
            If CheckServerVersion("17", "17") AndAlso Not mSystemInfo.DCPCHAR Is Nothing Then
                Return mSystemInfo.DCPCHAR
            Else
                Return System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End If
        End Get
    End Property

    ''' <summary> Returns the seperator used for grouping digits in larger numbers </summary>
    ''' <remarks>Introduced to allow consistency in exporting formatted data.</remarks>
    Public ReadOnly Property NumberGroupSeperator() As String
        Get
            ' The same version and presence rule as NumberDecimalSeperator applies here.
            If CheckServerVersion("17", "17") AndAlso Not mSystemInfo.GROUPCHAR Is Nothing Then
                Return mSystemInfo.GROUPCHAR
            Else
                Return System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator
            End If
        End Get
    End Property

    ''' <summary>Returns the date mask of the frontend</summary>
    ''' <remarks>This is an extension to 2.00</remarks>
    Public ReadOnly Property DateMask() As String
        Get
            ' The server mask is lowercased and then m is raised to M, because .NET reads
            ' lowercase m as minutes. Example: "MM/DD/YYYY" becomes "MM/dd/yyyy". The culture
            ' pattern is used below "70017"/"70117" or when the mask is missing.
            If CheckServerVersion("17", "17") AndAlso Not mSystemInfo.MASK_DATE Is Nothing Then
                With mSystemInfo.MASK_DATE
                    Return .ToLower.Replace("m"c, "M"c)
                End With
            Else
                Return System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
            End If
        End Get
    End Property
    '---------------------------------------------------------------------------
    ''' <summary>Returns the planning modeler URL (7.00).</summary>
    Public ReadOnly Property PlanningModellerURL() As String
        Get
            PlanningModellerURL = mSystemInfo.PLANNING_MODELER_URL
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the database codepage of the BW system used.</summary>
    ''' <returns>BW Codepage</returns>
    Public ReadOnly Property BWCodepageDB() As String
        Get
            ' When the reply had no database codepage, the RFC partner codepage is used
            ' instead. After Close, mConnection is Nothing and the result stays Nothing.
            If mSystemInfo.DB_CODEPAGE Is Nothing AndAlso Not mConnection Is Nothing Then
                'Unicode system / Sappartner which does semething different
                BWCodepageDB = mConnection.PartnerCodepage
            Else
                BWCodepageDB = mSystemInfo.DB_CODEPAGE
            End If
        End Get
    End Property

    Public ReadOnly Property WebDynproUrlPrefix() As String
        Get
            Return mSystemInfo.WEBDYNPRO_URL_PREFIX
        End Get
    End Property
    '---------------------------------------------------------------------------
    ''' <summary>Returns the application codepage of the BW system used.</summary>
    ''' <returns>BW Codepage</returns>
    Public ReadOnly Property BWCodepageAppl() As String
        Get
            'Application server returns the correct codepage for Unicode or Non-Unicode systems
            BWCodepageAppl = mSystemInfo.APPL_CODEPAGE
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns True if the ABAP stack is unicode. </summary>
    ''' <remarks>Le... just pray it works. You can't be sure what the ABAp Stack is and how it is connected</remarks>
    Public ReadOnly Property isUnicodeABAPStack() As Boolean
        Get
            ' Each read of BWCodepageDB runs its getter again, including the partner codepage
            ' fallback.
            If BWCodepageDB Is Nothing Then
                BExTrace.WriteLine("Unicode cannot be determined, assume none")
                Return False
            End If
            Select Case BWCodepageDB(0)
                Case "4"c
                    ' Only these four codes count as Unicode. Example: "4110" gives True,
                    ' while "4105" and "1100" give False.
                    Select Case BWCodepageDB
                        Case "4102", "4103" 'Unicode NV
                        Case "4110", "4120" 'Unicode V
                        Case Else
                            Return False 'Nonunicode V
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '---------------------------------------------------------------------------
    ''' <summary>Returns the BW server version.</summary>
    ''' <returns>Version</returns>
    ''' <example>"30A"</example>
    Public ReadOnly Property ServerVersion() As String
        Get
            ServerVersion = mSystemInfo.SERVER_VERSION
        End Get
    End Property

    ''' <summary>Returns the release prefix</summary>
    Public ReadOnly Property ServerRelease() As String
        Get
            ' StringDictionary returns Nothing for a missing key rather than throwing. It is
            ' empty after the 3.x path.
            Return mProperties.Item("SYSTEM_RELEASE")
        End Get
    End Property

    ''' <summary>Returns true if the backendsystem is NW70 or higher</summary>
    Public ReadOnly Property IsNW70ServerOrHigher() As Boolean
        Get
            Return CheckServerVersion("40A00")
        End Get
    End Property


    ''' <summary>Does a string comparison of the version string and the passed parameter.</summary>
    ''' <remarks>Use this function to check for new functionality in the backend system!!!!</remarks>
    ''' <example>
    ''' If Not CheckServerVersion("400") Then 
    '''     raise Exception("Function XY is only supported since BW Version 4")
    ''' End if
    ''' </example>
    Public Function CheckServerVersion(ByVal iMinimumVersion As String) As Boolean
        ' Any minimum that sorts above "70016" makes this overload return False whatever the
        ' server version is. For example, "70017" always gives False, while "40A00" and
        ' "70016" go on to the real comparison.
        If iMinimumVersion > "70016" Then
            Return False
        End If

        Return (ServerVersion >= iMinimumVersion)
    End Function

    ''' <summary>
    ''' Does a string comparison the version string and the first (7.00) and second (7.01) parameter.
    ''' </summary>
    ''' <param name="iMinimumVersion700">Minimum version to look for. The prefix "700" will be removed!</param>
    ''' <param name="iMinimumVersion701">Minimum version to look for. The prefix "701" will be removed!</param>
    ''' <example>
    ''' If Not CheckServerVersion("28","2") Then 
    '''     raise Exception("Function XY is only supported since BW Version 4")
    ''' End if
    ''' </example>
    Public Function CheckServerVersion(ByVal iMinimumVersion700 As String, ByVal iMinimumVersion701 As String) As Boolean
        Dim lMinVersion700 As String = ""
        Dim lMinVersion701 As String = ""
        Dim lRet As Boolean = True

        ' A two-character minimum is widened with the release prefix and a five-character one
        ' is taken as it is. Any other length makes the whole check return False. Example:
        ' ("17","17") becomes "70017" and "70117".
        If iMinimumVersion700.Length = 5 Then
            lMinVersion700 = iMinimumVersion700
        ElseIf iMinimumVersion700.Length = 2 Then
            lMinVersion700 = "700" + iMinimumVersion700
        Else
            lRet = False
        End If

        If iMinimumVersion701.Length = 5 Then
            lMinVersion701 = iMinimumVersion701
        ElseIf iMinimumVersion701.Length = 2 Then
            lMinVersion701 = "701" + iMinimumVersion701
        Else
            lRet = False
        End If

        If lRet = True Then
            ' This is a character-by-character string comparison, not a numeric one. With
            ' minimums "70017"/"70117", a server at "70020" passes because it lies in
            ' ["70017","701"). A server at "70105" fails because it is at least "701" but
            ' below "70117". An unloaded ServerVersion (Nothing) compares as "" and so fails.
            lRet = ((ServerVersion >= lMinVersion700 AndAlso ServerVersion < "701") OrElse (ServerVersion >= lMinVersion701))
        End If
        Return lRet
    End Function

    ''' <summary>Returns true if logon by logon ticket is available</summary>
    Public ReadOnly Property WADStartAuth() As Boolean

        Get
            ' A missing value compares equal to "" and gives False.
            Return Not (mSystemInfo.WAD_START_AUTH = "")
        End Get
    End Property


    ''' <summary>Return the HTTPS Prefix</summary>
    Public ReadOnly Property HttpsPrefix() As String
        Get
            If mSystemInfo.HTTPS_PREFIX Is Nothing Then
                Return ""
            Else
                Return mSystemInfo.HTTPS_PREFIX.Trim()
            End If
        End Get
    End Property

    ''' <summary>Return the HTTP Prefix</summary>
    Public ReadOnly Property HttpPrefix() As String
        Get
            If mSystemInfo.HTTP_PREFIX Is Nothing Then
                Return ""
            Else
                Return mSystemInfo.HTTP_PREFIX.Trim()
            End If
        End Get
    End Property

    ''' <summary>Return the BI RUNTIME URL Prefix.
    ''' </summary>
    Friend ReadOnly Property BI_RUNTIME_URL_PREFIX() As String
        Get
            Return mSystemInfo.BI_RUNTIME_URL_PREFIX
        End Get
    End Property

    ''' <summary>Returns the portal URL prefix in the case a customer has a portal connected.</summary>
    Public ReadOnly Property PortalURLPrefix() As String
        Get
            If mSystemInfo.PORTAL_URL_PREFIX Is Nothing Then
                PortalURLPrefix = ""
            Else
                PortalURLPrefix = mSystemInfo.PORTAL_URL_PREFIX
            End If
        End Get
    End Property

    ''' <summary>Returns true if either http:// or https:// is set</summary>
    Public ReadOnly Property WithHTTP() As Boolean
        Get
            ' The prefix is trimmed first, so a prefix of blanks counts as no HTTP.
            Return Len(HttpPrefix) > 0
        End Get
    End Property

    ''' <summary>Returns true if https://</summary>
    Public ReadOnly Property WithHTTPS() As Boolean
        Get
            Return Len(HttpsPrefix) > 0
        End Get
    End Property

    Friend ReadOnly Property PORTAL_RFCDEST() As String
        Get
            Return mSystemInfo.PORTAL_RFCDEST
        End Get
    End Property
    Friend ReadOnly Property PORTAL_IS_DEFAULT_PORTAL() As String
        Get
            Return mSystemInfo.PORTAL_IS_DEFAULT_PORTAL
        End Get
    End Property

    Friend ReadOnly Property PORTAL_SYSTEM_NAME() As String
        Get
            Return mSystemInfo.PORTAL_SYSTEM_NAME
        End Get
    End Property

    ''' <summary>Returns the original global default workbook (RMBOOK) before applying user settings.</summary>
    Public Property OriginalDefaultWorkbook() As String
        Get
            Return mSystemInfo.ORIGINAL_DEFAULT_WORKBOOK
        End Get
        Set(ByVal value As String)
            mSystemInfo.ORIGINAL_DEFAULT_WORKBOOK = value
        End Set
    End Property

    ''' <summary>Returns the resulting default workbook (GLOBAL_DEFAULT_WORKBOOK/RMBOOK) after applying system and/or user settings.</summary>
    Public Property DefaultWorkbook() As String
        Get
            Return mSystemInfo.DEFAULT_WORKBOOK
        End Get
        Set(ByVal value As String)
            mSystemInfo.DEFAULT_WORKBOOK = value
        End Set
    End Property

    ''' <summary>The title the default workbook.</summary>
    Public Property DefaultWorkbookTitle() As String
        Get
            Return mSystemInfo.DEFAULT_WORKBOOK_TITLE
        End Get
        Set(ByVal value As String)
            mSystemInfo.DEFAULT_WORKBOOK_TITLE = value
        End Set
    End Property


    ''' <summary>Returns the debug level of the current user which can be changed on the UI</summary>
    Public ReadOnly Property UserDebugSetting() As BExDebugLevel
        Get
            Return StringToDebugLevel(mSystemInfo.USER_DEBUG_SETTING)
        End Get
    End Property

    ''' <summary>Returns the current debug level. This inlcudes possible changes by the background application 
    ''' which are not reflected in the user settings</summary>
    Public ReadOnly Property CurrentDebugSetting() As BExDebugLevel
        Get
            Return StringToDebugLevel(mSystemInfo.CURRENT_DEBUG_SETTING)
        End Get
    End Property



#End Region

    '---------------------------------------------------------------------------
#Region "Connection Information as string"
    Public ReadOnly Property TraceInfoStringShort() As String
        Get
            TraceInfoStringShort = _
              BWLogSystemName & "/" & _
              BWClient & "/" & BWSystem & "/" & _
              BWHost & "/" & _
              ServerVersion & "/" & _
              BWLanguage & _
              "/GUI=" & IsGUIAttached.ToString

        End Get
    End Property

    Public ReadOnly Property TraceInfoStringLong() As String
        Get
            ' This reads mConnection directly and so needs an open instance.
            ' TraceInfoStringShort uses only cached system information.
            TraceInfoStringLong = _
              "System            = " & BWSystem & vbCrLf & _
              "LogSystem         = " & BWLogSystemName & vbCrLf & _
              "Client            = " & BWClient & vbCrLf & _
              "BWHost            = " & BWHost & vbCrLf & _
              "BW Server Version = " & ServerVersion & vbCrLf & _
              "LANG              = " & BWLanguage & vbCrLf & _
              "IsUnicodeABAPStack= " & isUnicodeABAPStack.ToString & vbCrLf & _
              "UC/App/DB-Codepage= " & isUnicodeABAPStack.ToString & _
              "/" & BWCodepageAppl & _
              "/" & BWCodepageDB & vbCrLf & _
              "RFC:OwnCP/PartnerCP=" & mConnection.OwnCodepage & "/" & mConnection.PartnerCodepage & vbCrLf & _
              "HTTP(s)Prefix     = " & HttpsPrefix & vbCrLf & _
              "User              = " & BWUser & vbCrLf & _
              "AppServer         = " & mConnection.ApplicationServer & vbCrLf & _
              "SystemNumber      = " & mConnection.SystemNumber & vbCrLf & _
              "SystemRelease     = " & mConnection.SystemRelease & vbCrLf & _
              "KernelRel         = " & mConnection.KernelRelease & vbCrLf & _
              "Language/RTL      = " & BWLanguage & "/" & BWisRTLLanguage & vbCrLf & _
              "IsGUIAttached     = " & IsGUIAttached.ToString & vbCrLf & _
              "CTODlgActive      = " & CTODlgActive & vbCrLf & _
              "Portal RFCDEST    = " & Me.PORTAL_RFCDEST & vbCrLf & _
              "Portal System Name= " & Me.PORTAL_SYSTEM_NAME & vbCrLf & _
              "Portal is default = " & (Me.mSystemInfo.PORTAL_IS_DEFAULT_PORTAL = "X").ToString & vbCrLf & _
              "BIRT URL Prefix   = " & Me.BI_RUNTIME_URL_PREFIX & vbCrLf


        End Get
    End Property

#End Region

    '---------------------------------------------------------------------------
#Region "Static Events which tell the program that a new connection is estabilished or an existing connection was invalidated"


    'see http://www.codeproject.com/aspnet/NewsletterAug04Aspnet.asp#Creating-static-shared-events
    ''' <summary>The new connection event notifies that a new valid connection was established. The called methods which registered themselves
    ''' must ensure that they can handle any exceptions which could occur when a new connection is established/ invalidated</summary>
    Public Shared Event NewValidConnection(ByVal oConnection As BExCommunicationEventArgs)
    ''' <summary>The invalidate connection event notifies that an exisiting connection is invalidated.
    ''' It can still be used to process some actions. The called methods which registered themselves
    ''' must ensure that they can handle any exceptions which could occur when a new connection is estabilish
    ''' /invalidated</summary>
    Public Shared Event InvalidateConnection(ByVal oConnection As BExCommunicationEventArgs)

    ''' <summary>A new valid connection is established. This also raises the new connection event.</summary>
    ''' <param name="iBexSAPCOnnection">the new connection</param>
    Public Shared Sub RaiseEvent_NewValidConnection(ByVal iBexSAPCOnnection As BExSAPConnection)
        ' Shared events reach handlers registered through any instance. Handlers run in order
        ' on the caller's thread, and an exception in one stops the handlers after it.
        RaiseEvent NewValidConnection(New BExCommunicationEventArgs(iBexSAPCOnnection))
    End Sub
    ''' <summary>The connection is invalidate. This also raises the Invalidateconnection event</summary>
    ''' <param name="iBexSAPCOnnection">the invalidated connection</param>
    Public Shared Sub RaiseEvent_InvalidateConnection(ByVal iBexSAPCOnnection As BExSAPConnection)
        RaiseEvent InvalidateConnection(New BExCommunicationEventArgs(iBexSAPCOnnection))
    End Sub

#End Region

    '---------------------------------------------------------------------------
#Region "System Information - Obtaining it from BW"
    ''' <summary>
    ''' Obtains system information from BW (RSR_SYSTEM_INFORMATION) and stores it
    ''' in mSystemInfo.
    ''' </summary>
    ''' <exception cref="BWError">Thrown if the call fails.</exception>
    ''' <exception cref="ForeignSystem">Thrown if the current system is not a BW system.</exception>
    ''' <param name="iToolVersionMapping">Mapping via Hashtable.
    ''' Currently, recognize Keys <see cref="BExSAPConnection.C_FRONTEND_TOOL"/>and <see cref="BExSAPConnection.C_FRONTEND_TOOL_VERSION"/>.
    ''' If <see cref="C_FRONTEND_TOOL"/> is passed, the content should be string containing the name, e.g. "BEx Analyzer" or "BExDesign" or "Convert Tool" or ...
    ''' If <see cref="C_FRONTEND_TOOL_VERSION"/> is passed, the content should be a string containing the frontend version, e.g. "7.00.00.04.00" or "6.45.00.02".
    ''' Default: New-module name for both - not supported here. This is taken from the SUNIConst class.</param>
    ''' <param name="iDebugLevel">only available for >=7.001 SP06. For older systems, this setting will be ignored 
    ''' and debugLevel "BExDebugLevel.useDefault" is always used.</param>
    Private Sub GetSystemInformation(Optional ByVal iToolVersionMapping As Hashtable = Nothing, Optional ByVal iKeepStatisticInfo As Boolean = False, Optional ByVal iDebugLevel As BExDebugLevel = BExDebugLevel.useDefault)
        Dim lStarted As Long = DateTime.Now.Ticks
        Dim lRet As BICS_PROV_T_MESSAGE
        Dim lRetVal As String
        Dim lSys As XmlNodeList
        Dim lParm As New BExParameter()
        Dim lXMLDoc As New XmlDocument()
        Dim lReader As XmlTextReader
        Dim lDeserializer As XmlSerializer
        Dim lKeepStatisticInfo As String
        Dim lToolName As String
        Dim lToolVersion As String

        Dim lNewObject As Object

        ' The function-exists check and the interface call below go through these two proxies,
        ' so both must point at this connection before either is used.
        CommunicationFactory.SUNI.SAPConnection = Me
        CommunicationFactory.RSR_XLS_RFC.SAPConnection = Me

        ' The path is chosen by which function module exists. RS_SYSTEM_INFORMATION selects
        ' the XML path, RSZ_X_CONTROL_TEXTS_GET selects the 3.x control-text path, and neither
        ' means the partner is not a BW system.
        If CommunicationFactory.SUNI.FUNCTION_EXISTS("RS_SYSTEM_INFORMATION") Then

            '4.x and higher backend is supported well 
            '(3.x shows some issues with probably with the Proxy)
            lParm.Add("APPLICATION", "SERVICES")
            lParm.Add("CMD", "GET_SYSTEM_INFORMATION")

            If iKeepStatisticInfo = True Then
                lKeepStatisticInfo = "X"
            Else
                lKeepStatisticInfo = ""
            End If

            ' KEEP_STATISTIC is always sent, using the ABAP flag convention: "X" for true and
            ' blank for false.
            lParm.Add("KEEP_STATISTIC", lKeepStatisticInfo)

            ' Only useDefault (-1) is left out. Levels 1 to 4 are sent as their integer
            ' values.
            If CType(iDebugLevel, Integer) > -1 Then
                lParm.Add(C_DEBUG_LEVEL, CType(iDebugLevel, Integer).ToString)
            End If

            If iToolVersionMapping Is Nothing Then
                lParm.Add(C_FRONTEND_TOOL, BExTrace.APPPrefix)
                lParm.Add(C_FRONTEND_TOOL_VERSION, BExTrace.GetEntryAssemblyFileVersion)
            Else
                If iToolVersionMapping.ContainsKey(C_FRONTEND_TOOL) Then
                    lNewObject = iToolVersionMapping.Item(C_FRONTEND_TOOL)
                    If TypeOf lNewObject Is String Then
                        lToolName = DirectCast(lNewObject, String)
                    End If
                    ' Name and version are sent only as a pair, and only when the version
                    ' entry is a string. A mapping that lacks either key sends no tool
                    ' information at all, and the defaults of the Nothing branch are not used
                    ' either.
                    If iToolVersionMapping.ContainsKey(C_FRONTEND_TOOL_VERSION) Then
                        lNewObject = iToolVersionMapping.Item(C_FRONTEND_TOOL_VERSION)
                        If TypeOf lNewObject Is String Then
                            lToolVersion = DirectCast(lNewObject, String)
                            lParm.Add(C_FRONTEND_TOOL, lToolName)
                            lParm.Add(C_FRONTEND_TOOL_VERSION, lToolVersion)
                        End If
                    End If
                End If
            End If

            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lParm.ToString, lRetVal, Nothing, lRet, Nothing)

            'New NW2005 logic: no DDIC targets any more
            lRetVal = BExFileServices.StripBOM(lRetVal)
            ' With no resolver, nothing referenced from inside the reply is fetched while it
            ' is parsed.
            lXMLDoc.XmlResolver = Nothing
            lXMLDoc.LoadXml(lRetVal)
            lSys = lXMLDoc.GetElementsByTagName("MEMBERS")

            ' Only the first MEMBERS element is deserialized. A reply without one fails here
            ' because Item(0) is Nothing.
            lReader = New XmlTextReader(lSys.Item(0).OuterXml, XmlNodeType.Element, Nothing)

            ' MEMBERS is a structure, so mSystemInfo has a type to pass to the serializer even
            ' before any reply has been stored.
            lDeserializer = New XmlSerializer(Me.mSystemInfo.GetType())
            Me.mSystemInfo = DirectCast(lDeserializer.Deserialize(lReader), MEMBERS)

            'Backup original workbookname to restore it in some case (can be overwritten later by user/system settings )
            Me.mSystemInfo.ORIGINAL_DEFAULT_WORKBOOK = Me.mSystemInfo.DEFAULT_WORKBOOK

            For Each lPropertyEntry As PropertyEntry In Me.mSystemInfo.PROPERTY_BAG
                ' StringDictionary keys are case-insensitive, and Add throws ArgumentException
                ' when a key already exists. IDs that differ only in case, or a second load
                ' into the same instance, fail here. If the reply has no PROPERTY_BAG element
                ' the array is Nothing and the loop throws.
                Me.mProperties.Add(lPropertyEntry.ID, lPropertyEntry.DATA)
            Next

            ' Below version "70007" the flag is forced to "X", so CanChangePFCGRoles reports
            ' True on those servers whatever the reply contained.
            If CommunicationFactory.SAPConnection.ServerVersion < "70007" Then
                mSystemInfo.CAN_CHANGE_PFCG_ROLES = "X"
            End If

        ElseIf CommunicationFactory.SUNI.FUNCTION_EXISTS("RSZ_X_CONTROL_TEXTS_GET") Then
            'Otherwise, the 3.x version is used.
            mSystemInfo = GetSystemInformation3x()
        Else
            'Is neither a 3.x nor a 4.x system. Throw a foreign System
            mConnection.Close()
            ' The RFC connection is closed before ForeignSystem is raised, so the caller is
            ' left with this object holding a closed connection.
            Throw New ForeignSystem()

        End If

    End Sub



    Private Function GetSystemInformation3x() As MEMBERS
        'Fetch User options
        Dim lControlTextsGetIParams As New RSZ_X_CTG_IPARAMSTable()
        ' Each call replaces the control texts. ObtainSystemInformationandCheckVersion later
        ' passes this table to the text pool check.
        Me.pControlTexts = New RSZ_X_CONTROL_TEXTTable()

        Dim lCustomerLanguageSet As String
        Dim lCustomerShowFolders As String
        Dim lCustomerShowHistory As String
        Dim lProblemClass As Integer
        Dim lControlTextsGetEParams As New RSZ_X_CTG_EPARAMSTable()
        Dim lTreeStructure As New RSZ_X_TREESTRUCTURETable()
        Dim lCustomerLanguage As String

        'Update information on user settings
        CommunicationFactory.RZX0.rszxControlTextsGet("", _
                   "", _
                   lControlTextsGetIParams, _
                   Nothing, _
                   Nothing, _
                   Nothing, _
                   Nothing, _
                   Nothing, _
                   Nothing, _
                   lCustomerLanguageSet, _
                   lCustomerShowFolders, _
                   lCustomerShowHistory, _
                   lCustomerLanguage, _
                   lControlTextsGetEParams, _
                   Me.pControlTexts, _
                   BExCompatibility.OperatorTable, _
                   lTreeStructure, _
                   lProblemClass)
        'Hier msg abfangen
        If lTreeStructure.Count = 0 Then
            ' An empty tree structure is treated as a non-BW partner. The factory logs off
            ' before ForeignSystem is raised.
            CommunicationFactory.LogOff()
            Throw New ForeignSystem
        End If
        Dim lMember As New MEMBERS
        ' Only the listed TARGETIDs are mapped and all others are ignored. If a TARGETID
        ' occurs twice, the last caption wins.
        For Each lPText As RSZ_X_CONTROL_TEXT In Me.pControlTexts
            Select Case lPText.TARGETID
                Case "SYUNAME"
                    lMember.BWUSER = lPText.CAPTION
                Case "SYLANGUISO"
                    lMember.LANGU = lPText.CAPTION
                Case "SYMANDT"
                    lMember.CLIENT = lPText.CAPTION
                Case "SYHOST"
                    lMember.HOST = lPText.CAPTION
                Case "SYSYSID"
                    lMember.SYSID = lPText.CAPTION
                Case "SYSAPRL"
                    lMember.SYSAPRL = lPText.CAPTION
            End Select
        Next

        'Get back all flags

        Dim lSystemFlags As RSZ_X_CTG_EPARAMS = lControlTextsGetEParams.Item(0)
        ' All system flags come from the first export-parameter row only.
        lMember.SERVER_VERSION = lSystemFlags.SERVER_VERSION
        lMember.LOG_SYS_NAME = lSystemFlags.LOG_SYS_NAME
        lMember.BROADCASTER_AVAILABLE = lSystemFlags.BROADCASTER_AVAILABLE
        lMember.CTO_DLG_ACTIVE = lSystemFlags.CTO_DLG_ACTIVE
        lMember.HTTPS_PREFIX = lSystemFlags.HTTPS_PREFIX
        lMember.PORTAL50_AVAILABLE = lSystemFlags.PORTAL50_AVAILABLE
        lMember.PORTAL_AVAILABLE = lSystemFlags.PORTAL_AVAILABLE

        ' The 3.x path always marks the logon as GUI-attached, so IsGUIAttached is True for
        ' these systems.
        lMember.GUI_ATTACHED = "X"
        lMember.WAD_START_AUTH = lSystemFlags.WAD_START_AUTH

        lMember.SHOW_FOLDERS = lCustomerShowFolders
        lMember.SHOW_HISTORY = lCustomerShowHistory

        ' An empty array, rather than Nothing, lets code that enumerates PROPERTY_BAG run
        ' without a null check. mProperties stays empty on this path.
        lMember.PROPERTY_BAG = New PropertyEntry() {}



        Return lMember
    End Function

#End Region

    Public Function CustomPropertyGet(ByVal iId As String) As String
        ' The lookup ignores case. A missing ID returns "", but a stored entry whose DATA was
        ' Nothing returns Nothing.
        If mProperties.ContainsKey(iId) Then
            CustomPropertyGet = mProperties.Item(iId)
        Else
            CustomPropertyGet = ""
        End If

    End Function


#Region "DebugLevel"

    ''' <summary>get the debug level settings for a connection</summary>
    ''' <remarks>only available since 701SP05</remarks>
    Public Sub GetDebugLevelSettings()
        Dim lStatus As String
        Dim lStarted As Long = DateTime.Now.Ticks
        Dim lRet As BICS_PROV_T_MESSAGE
        Dim lParm As New BExParameter()
        Dim lXMLDoc As New XmlDocument()
        Dim lReader As XmlTextReader
        Dim lDeserializer As XmlSerializer
        Dim lSys As XmlNodeList
        Dim lOutputXMLString As String

        Dim lGetDebugLevelReturnType As GetDebugLevelReturnType

        Trace.WriteLine("BExSAPConnection.GetDebugLevel")

        ' The cap in CheckServerVersion lets "70016" through. A server at "70015" skips the
        ' call and leaves the cached settings unchanged.
        If Me.CheckServerVersion("70016") Then


            lParm.Add("APPLICATION", "SERVICES")
            lParm.Add("CMD", "DEBUG_LEVEL_GET")

            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lParm.ToString, lStatus, Nothing, lRet, Nothing)
            ' One tick is 100 ns, so dividing by 10,000,000 gives seconds. Example: 25,000,000
            ' ticks gives 2.5.
            Trace.WriteLine("BExSAPConnection.GetDebugLevel (RSR_XLS_NET_INTERFACE)): " & ((DateTime.Now.Ticks - lStarted) / 10000000.0).ToString())

            'New NW2005 logic: no DDIC targets any more
            lStatus = BExFileServices.StripBOM(lStatus)
            lXMLDoc.XmlResolver = Nothing
            lXMLDoc.LoadXml(lStatus)
            lSys = lXMLDoc.GetElementsByTagName("OUTPUT")
            ' Without an OUTPUT element the cached debug settings stay as they were.
            If lSys.Count > 0 Then
                lOutputXMLString = lSys.Item(0).OuterXml
                lReader = New XmlTextReader(lOutputXMLString, XmlNodeType.Element, Nothing)
                lDeserializer = New XmlSerializer(lGetDebugLevelReturnType.GetType())
                lGetDebugLevelReturnType = DirectCast(lDeserializer.Deserialize(lReader), GetDebugLevelReturnType)

                Me.mSystemInfo.USER_DEBUG_SETTING = lGetDebugLevelReturnType.user_setting
                Me.mSystemInfo.CURRENT_DEBUG_SETTING = lGetDebugLevelReturnType.current_probclass

            End If
        End If
    End Sub

    ''' <summary>Sets the current debug level</summary>
    ''' <param name="iDebugLevel">the new debug level</param>
    ''' <remarks>while as always only maintained via function interfaces</remarks>
    Public Sub SetDebugLevel(ByVal iDebugLevel As BExDebugLevel)
        Dim lStatus As String
        Dim lStarted As Long = DateTime.Now.Ticks
        Dim lRet As BICS_PROV_T_MESSAGE
        Dim lParm As New BExParameter()
        Dim lXMLDoc As New XmlDocument()

        Trace.WriteLine("BExSAPConnection.SetDebugLevel: " & iDebugLevel.ToString)
        ' useDefault means leave the server untouched, so no call is made for it.
        If iDebugLevel = BExDebugLevel.useDefault Then
            Return
        End If

        If Me.CheckServerVersion("70016") Then


            lParm.Add("APPLICATION", "SERVICES")
            lParm.Add("CMD", "DEBUG_LEVEL_SET")
            lParm.Add(BExSAPConnection.C_DEBUG_LEVEL, CType(iDebugLevel, Integer).ToString)

            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lParm.ToString, lStatus, Nothing, lRet, Nothing)
            Trace.WriteLine("BExSAPConnection.SetDebugLevel (RSR_XLS_NET_INTERFACE)): " & ((DateTime.Now.Ticks - lStarted) / 10000000.0).ToString())

            Me.mSystemInfo.CURRENT_DEBUG_SETTING = CType(iDebugLevel, Integer).ToString
        End If


    End Sub

    Private Shared Function StringToDebugLevel(ByVal iString As String) As BExDebugLevel
        If iString Is Nothing Then
            Return BExDebugLevel.useDefault
        End If

        ' Only the first character counts. "3" and "30" both give sapDebug, while Nothing, ""
        ' and any other leading character give useDefault.
        If iString.StartsWith("1") Then
            Return BExDebugLevel.endUser
        ElseIf iString.StartsWith("2") Then
            Return BExDebugLevel.customerDebug
        ElseIf iString.StartsWith("3") Then
            Return BExDebugLevel.sapDebug
        ElseIf iString.StartsWith("4") Then
            Return BExDebugLevel.sapDetailDebug
        End If

        Return BExDebugLevel.useDefault
    End Function


#End Region


    ''' <summary>Generates a fake connection used for e.g. BExWebUtilities where no real connection is used</summary>
    ''' <remarks>Do this only for webapplications where no connection setupward is done.</remarks>
    Public Shared Function GenerateFakeConnection() As BExSAPConnection

        Dim lDestination As SAP.Connector.Destination
        'Hier eine Fake connection errichten
        lDestination.Client = 90
        lDestination.AppServerHost = "fakehost.example"
        lDestination.SystemNumber = "00"
        lDestination.SAPSystemName = "BR9"


        ' Open is never called, so no server is contacted. mSystemInfo stays at its default,
        ' string properties return Nothing, and every CheckServerVersion call returns False.
        Return New BExSAPConnection(lDestination)

    End Function

#Region "PERFORMANCE TEST"
    'https://sdn.sap.com/irj/scn/index?rid=/library/uuid/f0729e2d-fd2f-2c10-90a1-e399c45f5bf5&overridelayout=true

    Public ReadOnly Property BytesTransferred As Integer
        Get
            ' The sum counts both directions of the RFC traffic on this connection.
            Return Me.Connection.Performance.BytesReceived + Me.Connection.Performance.BytesSent
        End Get
    End Property
#End Region


#Region "BW System Information Structures"


    ''' <summary>
    ''' XML FILE TAG:'MEMBERS'
    ''' Used to deserialize the RSR_SYSTEM_INFORMATION call. This also contains infos about control texts
    ''' </summary>

    Public Structure MEMBERS
        ''' <summary>the SAPLanguage used on the server</summary>
        Public LANGU As String
        ''' <summary>SAP user name</summary>
        Public BWUSER As String
        ''' <summary>the server version</summary>
        Public SERVER_VERSION As String
        ''' <summary>the HTTP prefix</summary>
        Public HTTP_PREFIX As String
        ''' <summary>the HTTPS prefix</summary>
        Public HTTPS_PREFIX As String
        ''' <summary>show folders in the roles? </summary>
        Public SHOW_FOLDERS As String
        ''' <summary>show history in the message inbox? </summary>
        Public SHOW_HISTORY As String
        ''' <summary>Is a BW Information Broadcaster portal available</summary>
        Public PORTAL_AVAILABLE As String
        'obsolete
        Public PORTAL50_AVAILABLE As String
        ''' <summary>client number (user language)</summary>
        Public CLIENT As String
        ''' <summary>server the login attached to</summary>
        Public HOST As String
        ''' <summary>SID</summary>
        Public SYSID As String
        ''' <summary>system release (obsolete since 30B)</summary>
        Public SYSAPRL As String
        ''' <summary>Is logon by logon ticket available</summary>
        Public WAD_START_AUTH As String
        ''' <summary>set is the user is logged on via SAPGUI or using the Analyzer on top of SAPLogon UI or the BPS Background module</summary>
        <XmlElement(IsNullable:=False)> Public GUI_ATTACHED As String
        ''' <summary>set if the CTO dialog is currently active</summary>
        Public CTO_DLG_ACTIVE As String
        ''' <summary>
        ''' The long system name of a system, which is e.g. used for the webtemplates tracing and which
        ''' is set via transaction SM59
        ''' </summary>
        Public LOG_SYS_NAME As String
        Public BROADCASTER_AVAILABLE As String 'X: is env set to true (remove)
        ''' <summary>
        ''' Each entry inside PROPERTY_BAG is expected as an RSFRONTENDINIT element.
        ''' </summary>
        <XmlArray("PROPERTY_BAG"), XmlArrayItem("RSFRONTENDINIT")> Public PROPERTY_BAG() As PropertyEntry
        Public DB_CODEPAGE As String 'Codepage used for the database (RFC level only!)
        Public APPL_CODEPAGE As String 'Codepage used for the communication between application server and frontend 
        Public NLS_BIDI_PAGE As String 'Right to left languade
        ''' <summary>Contains the unprocessed default workbook setting coming from RMBOOK. This is further detailed by 
        ''' GLOBAL_DEFAULT_WORKBOOK. This is important because in some cases (system default workbook with no title) 
        ''' we have to check GLOBAL_DEFAULT_WORKBOOK to determine if default workbook exists or not. This removes most 
        ''' redundancies and inconsistencies from RMBOOK </summary>
        Public DEFAULT_WORKBOOK As String
        ''' <summary>title the default workbook resuslting from RMBOOK and GLOBAL_DEFAULT_WORKBOOK.</summary>
        <XmlElement(IsNullable:=False)> Public DEFAULT_WORKBOOK_TITLE As String

        Public BC_USE_3X_WEBRUNTIME As String
        Public BC_NO_PRECALC_SERVER As String
        Public BC_NO_PORTAL_CONNECTED As String

        'Flag to allow changes to PFCG in web.
        <XmlElement(IsNullable:=False)> Public CAN_CHANGE_PFCG_ROLES As String
        ''' <summary>Contains the default workbook as defined in table RSADMINC before any user settings are (maybe) applied to 
        ''' overwrite the system setting. Please see <see cref="DEFAULT_WORKBOOK">the explanation of DEFAULT_WORKBOOK</see>. This is important because 
        ''' in some cases (system default workbook with no title) we have to check GLOBAL_DEFAULT_WORKBOOK to determine if default workbook 
        ''' exists or not. This removes most inconsistencies from RMBOOK.</summary>
        ''' <remarks>Does not change once connection is established</remarks>
        <XmlElement(IsNullable:=False)> Public ORIGINAL_DEFAULT_WORKBOOK As String


        ''' <summary>Determines if system changes like creating BEx Quries are allowed e.g. in a customer system</summary>
        <XmlElement(IsNullable:=False)> Public IS_SYSTEM_CHANGEABLE As String

        'Saving debug statle
        '1=Endbenutzermeldung
        '2=Kundenfehler 
        '3=SAP Debug (Alle Meldungen)
        '4=SAP-Intern (Entwicklung) 
        <XmlElement(IsNullable:=False)> Public USER_DEBUG_SETTING As String
        'Getting the debug status
        <XmlElement(IsNullable:=False)> Public CURRENT_DEBUG_SETTING As String

        <XmlElement(IsNullable:=False)> Public MASK_DATE As String     '--/----   User's Date Mask in SU01;
        <XmlElement(IsNullable:=False)> Public MASK_TIME As String     '--:--:-- User's Time Mask in SU01;
        <XmlElement(IsNullable:=False)> Public DCPCHAR As String       ' Decimal point formatting in SU01;
        <XmlElement(IsNullable:=False)> Public GROUPCHAR As String     ' Group separator formatting from SU01;

        <XmlElement(IsNullable:=False)> Public PLANNING_MODELER_URL As String ' Used for PLANNING_MODELER-URL-Start


        'WebGUI Codepages
        <XmlElement(IsNullable:=False)> Public WEBDYNPRO_URL_PREFIX As String

        ''' <summary>The System category. Is one of: 
        ''' SAP: "default system"
        ''' CUS: "Customer system"
        ''' TRN: "Training system"
        ''' EDU: "Education system"
        ''' Sandbox: "Sandbox system"
        ''' DEV: "Development system"
        '''</summary>
        <XmlElement(IsNullable:=False)> Public SYSTEM_CATEGORY As String

        'New fields needed for display of help links related to back end

        <XmlElement(IsNullable:=False)> Public IS_CONTENT_SYSTEM As String

        'Portal integration
        Public PORTAL_RFCDEST As String
        Public PORTAL_SYSTEM_NAME As String
        Public PORTAL_IS_DEFAULT_PORTAL As String
        Public PORTAL_URL_PREFIX As String
        Public PORTAL_KM_RM_PREFIX As String
        Public PORTAL_KM_SERVICE_URL As String
        Public PORTAL_KM_BI_PAGE_CACHE As String

        Public BI_RUNTIME_URL_PREFIX As String
    End Structure


#End Region

#Region "Exceptions"
    ''' <summary>
    ''' This derives from SystemException, so a catch for SystemException also receives it.
    ''' </summary>
    Public Class ForeignSystem
        Inherits SystemException

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "The current system is not a BW System"
            End Get
        End Property
    End Class


    Public Class InvalidRequest
        Inherits Exception

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "This property is only available in pre Apollo releases"
            End Get
        End Property

    End Class


#End Region

#Region "Debug Levels"
    ''' <summary>Differnt Debug levels how to send error information from roundtrip</summary>
    Public Enum BExDebugLevel
        ''' <summary>
        ''' -1 is never sent to the server. Both GetSystemInformation and SetDebugLevel filter
        ''' it out before adding DEBUG_LEVEL.
        ''' </summary>
        useDefault = -1
        endUser = 1
        customerDebug = 2
        sapDebug = 3
        sapDetailDebug = 4
    End Enum

    ''' <summary>
    ''' This is the parameter key used both by GET_SYSTEM_INFORMATION and by DEBUG_LEVEL_SET.
    ''' </summary>
    Public Const C_DEBUG_LEVEL As String = "DEBUG_LEVEL"

    ''' <summary>
    ''' The root name must match the OUTPUT element selected in GetDebugLevelSettings. The field
    ''' names must match the reply's element names exactly, including case.
    ''' </summary>
    <XmlRoot("OUTPUT")>
    Public Structure GetDebugLevelReturnType
        Public user_setting As String
        Public current_probclass As String
    End Structure

#End Region

    ''' <summary>XML FILE TAG:'PROPERTY_BAG' user defined propertys, custom_id with Value </summary>
    Public Class PropertyEntry

        ''' <summary>proprety ID</summary>
        Public ID As String
        ''' <summary>Property value</summary>
        Public DATA As String
    End Class

End Class
