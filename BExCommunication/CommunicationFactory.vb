' Keeps one shared SAP backend connection for the whole process and hands out interface objects
' for backend function groups, created on first use and bound to that connection. The LogOn
' overloads collect logon data through the SAP logon control, a Destination or a connection
' string. They all end in LogOnOpen or LogOnOpenUsingCOMConnection, which install the new
' connection as the shared one, put the earlier one back on failure, and raise
' MainConnectionChanged on success. The interface getters choose an implementation from the
' current communication method and cache it in shared fields, which SetCommunicationMethod empties
' when the method changes. The file also checks component versions against backend properties,
' shows backend messages after a call, preloads function groups on a background thread, and keeps
' per-user settings in isolated storage.
Option Explicit On

Imports System
Imports System.Collections
Imports SAPLogonCtrl
Imports SAP.Connector
Imports dramevel.bi.et.common
Imports System.Environment
Imports System.Threading

''' <summary>
''' Apart from SetConnection and the LogonControls field, every member is Shared, so all callers in
''' the process see the same main connection and the same cached interface objects.
''' </summary>
Public Class CommunicationFactory
    Private LogonControls As New Hashtable

    ''' <summary>
    ''' Read through Connected. It becomes True only after an open succeeds, or takes the IsOpen
    ''' state of an adopted logon-control connection. LogOff, a failed open, LogonFake,
    ''' SimulateSystem and assigning Nothing to SAPConnection all set it False.
    ''' </summary>
    Private Shared msConnected As Boolean = False
    ''' <summary>
    ''' Nach dem Laden der Factory auf true, 
    ''' wenn sich der zustand der Verbindung oder der Daten geändert hat (dient zur Optimierung)
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared msConnectionStateChanged As Boolean = True

    Public Shared ReadOnly Property Connected() As Boolean
        Get
            Connected = msConnected
        End Get
    End Property
    ''' <summary>
    ''' Assigning a connection here does not open it, set Connected or raise MainConnectionChanged.
    ''' Assigning Nothing only clears the connected flag and does not close the connection held
    ''' before.
    ''' </summary>
    Public Shared Property SAPConnection() As BExSAPConnection
        Get
            SAPConnection = psConnection
        End Get
        Set(ByVal value As BExSAPConnection)
            psConnection = value

            If value Is Nothing Then
                msConnected = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copied from the iKeepStatisticInfo argument only after both the open and the
    ''' system-information step succeed, so a failed logon leaves the previous value in place.
    ''' </summary>
    Private Shared psKeepStatisticInfo As Boolean
    ''' <summary>
    ''' beim Logon ohne GUI, dann werden keine Rechte des sPrincipal geladen (RZX0 Rel 200 DIAG_AS_ANY_USER)
    ''' wenn true werden in jedem Fall Statistikdaten (sPrincipal1) erzeugt.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property KeepStatisticInfo() As Boolean
        Get
            KeepStatisticInfo = psKeepStatisticInfo
        End Get
    End Property

    ''' <summary>
    ''' The setter goes through SetCommunicationMethod so that a real change of method also drops
    ''' the cached interface objects.
    ''' </summary>
    Public Shared Property CommunicationMethod() As BExCommunicationMethod
        Get
            CommunicationMethod = psCommunicationMethod
        End Get
        Set(ByVal value As BExCommunicationMethod)
            SetCommunicationMethod(value)
        End Set
    End Property
    ''' <summary>
    ''' The method the getters use to choose an implementation. An unset field holds the enum's
    ''' first member, RFC.
    ''' </summary>
    Private Shared psCommunicationMethod As BExCommunicationMethod
    ''' <summary>
    ''' This and the following interface fields cache the objects returned by the getters of
    ''' matching name; each getter fills its field on first use under the current communication
    ''' method.
    ''' </summary>
    Private Shared psRZX0 As IRZX0
    Private Shared psRZX2 As IRZX2
    Private Shared psRSWAD As IRSWAD
    Private Shared psRRXWS As IRRXWS
    Private Shared psRSAH As IRSAH
    Private Shared psRSR_XLS_RFC As IRSR_XLS_RFC
    Private Shared psRSOBJS_RFC_INTERFACE As IRSOBJS_RFC_INTERFACE
    Private Shared psSUNI As ISUNI
    ''' <summary>
    ''' The main connection. Every interface object a getter binds takes whatever this field holds
    ''' at the time of that getter call.
    ''' </summary>
    Private Shared psConnection As BExSAPConnection
    Private Shared psRS_BEX_REPORT_RFC As IRS_BEX_REPORT_RFC
    Private Shared psRS_MIME_BROWSER_RFC As IRS_MIME_BROWSER_RFC
    Private Shared psRSBOLAP_BICS_CONSUMER As IRSBOLAP_BICS_CONSUMER
    Private Shared psRSFECrfc As IRSFEC
    Private Shared psRSBOLAP_BICS As IRSBOLAP_BICS

    Private Const gcRfcError As Short = -1
    '-- treat always as error
    Private Const RBcMsgError As String = "E"
    '-- treat as warning first, but if last thing: treat as successful
    Private Const RBcMsgWarning As String = "W"
    '-- also treat always as error
    Private Const RBcMsgAbort As String = "A"
    '-- treat alsways as info
    Private Const RBcMsgInfo As String = "I"
    '-- always successful (treat as info)
    Private Const RBcMsgSuccess As String = "S"
#Region "Public Functions"
#Region "Main connection and method settings"
#Region "Events"

    ''' <summary>
    ''' Event related to the main connection and it's properties
    ''' </summary>
    ''' <param name="iArgs">the eventargs</param>
    ''' <remarks></remarks>
    Public Shared Event MainConnectionChanged(ByVal iArgs As BExCommunicationEventArgs)
    ''' <summary>
    ''' Event raised whenever a RFC request to SAP has been startetd
    ''' </summary>
    ''' <param name="iName">Name of the request, usually the name of the RFC function</param>
    ''' <param name="iTag">Tag which can be specified by the owner of the RFC</param>
    ''' <remarks>See RFCEnded, too</remarks>
    Public Shared Event RFCStarted(ByVal iName As String, ByVal iTag As Object)
    ''' <summary>
    ''' Event raised whenever a RFC request to SAP has been finished
    ''' </summary>
    ''' <param name="iName">Name of the request, usually the name of the RFC function</param>
    ''' <param name="iTag">Tag which can be specified by the owner of the RFC</param>
    ''' <remarks>See RFCStarted, too</remarks>
    Public Shared Event RFCEnded(ByVal iName As String, ByVal iTag As Object)

#End Region
    ''' <summary>
    ''' Checks the calling assembly's build against backend limits and lets the user react. A
    ''' required update (message 001) shows a warning and yields False. An advised update (message
    ''' 002) shows OK/Cancel with Cancel preselected and yields False only if the user cancels.
    ''' Without a connection, or when the build meets both limits, no box appears and the result is
    ''' True.
    ''' </summary>
    Public Shared Function CheckComponentVersion(ByVal iComponent As Application, Optional ByVal iAssembly As Reflection.Assembly = Nothing) As Boolean
        Dim lAssembly As Reflection.Assembly

        ' GetCallingAssembly is taken in this public overload, so it names the assembly that
        ' called LogOn's caller-facing check and not this assembly itself.
        If iAssembly Is Nothing Then
            lAssembly = Reflection.Assembly.GetCallingAssembly
        Else
            lAssembly = iAssembly
        End If
        Dim lMessageClass As String
        Dim lMessageNumber As String
        Dim lMessageHeader As String
        Dim lMessageDetail As String
        Dim lDocuExists As Boolean
        Dim lComponentName As String
        Dim lAssemblyVersion As String
        Dim lAvailableVersion As String
        Dim lInvalid001 As Boolean
        ' The private overload fills the out values only when a message applies; otherwise
        ' lMessageNumber stays unset and neither dialog branch runs.
        If Not CheckComponentVersion(lAssembly, iComponent.ToString, _
                                     lMessageClass, lMessageNumber, lMessageHeader, lMessageDetail, _
                                     lDocuExists, lComponentName, lAssemblyVersion, lAvailableVersion) Then
            ' lInvalid001 doubles as the final verdict: it is True for 001 and, for 002, True only
            ' when the user picks Cancel.
            lInvalid001 = lMessageNumber = "001"
            Dim lInvalid002 As Boolean = lMessageNumber = "002"
            If lInvalid001 Then
                MsgBox(lMessageHeader & ControlChars.CrLf & lMessageDetail, MsgBoxStyle.Exclamation, lComponentName)
            ElseIf lInvalid002 Then
                '=== Just show a warning -> Optional Update, not obligatory for now
                lInvalid001 = MsgBox(lMessageHeader & ControlChars.CrLf & lMessageDetail, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, lComponentName) = MsgBoxResult.Cancel
            End If
        End If
        CheckComponentVersion = Not (lInvalid001)
    End Function
    ''' <summary>
    ''' Same check without any dialog. The header and detail are joined with a space into
    ''' eMessageText so the caller can show them itself, and the other out parameters are passed
    ''' straight through.
    ''' </summary>
    Public Shared Function CheckComponentVersion(ByVal iComponent As Application, _
                 ByRef eMessageClass As String, ByRef eMessageNumber As String, _
                 ByRef eMessageText As String, ByRef eDocuExists As Boolean, _
                  ByRef eComponentName As String, _
                  ByRef eAssemblyVersion As String, _
                  ByRef eAvailableVersion As String, _
                  Optional ByVal iAssembly As Reflection.Assembly = Nothing) As Boolean
        Dim lAssembly As Reflection.Assembly

        If iAssembly Is Nothing Then
            lAssembly = Reflection.Assembly.GetCallingAssembly
        Else
            lAssembly = iAssembly
        End If
        Dim lMessageHeader As String
        Dim lMessageDetail As String

        CheckComponentVersion = CheckComponentVersion(lAssembly, iComponent.ToString, _
                    eMessageClass, eMessageNumber, lMessageHeader, lMessageDetail, _
                    eDocuExists, eComponentName, eAssemblyVersion, eAvailableVersion)
        eMessageText = lMessageHeader & " " & lMessageDetail
    End Function

    ''' <summary>
    ''' Compares the assembly's file private build part with the backend properties VER_MIN_ and
    ''' VER_ACT_ for the component. Example: build 120 with minimum 130 gives 001 and False. Minimum
    ''' 100 with current 125 gives 002 and False. Minimum 100 with current 120 gives True and leaves
    ''' every out parameter untouched.
    ''' </summary>
    Private Shared Function CheckComponentVersion(ByVal iAssembly As Reflection.Assembly, ByVal iComponentName As String, _
                                    ByRef eMessageClass As String, ByRef eMessageNumber As String, _
                                    ByRef eMessageHeader As String, ByRef eMessageDetail As String, _
                                    ByRef eDocuExists As Boolean, _
                                     ByRef eComponentName As String, _
                                     ByRef eAssemblyVersion As String, _
                                     ByRef eAvailableVersion As String) As Boolean
        Dim lBExVersion As Integer, lMinVersion As Integer, lActVersion As Integer
        ' The build number comes from the file version resource of the assembly file on disk, not
        ' from its assembly version.
        lBExVersion = FileVersionInfo.GetVersionInfo(iAssembly.Location).FilePrivatePart
        '=== If there is no connection to the backend, don't check at all, it doesn't make sense
        If SAPConnection Is Nothing Then
            Return True
        End If
        '=== RfcProperties are always first derived from the backend information.
        '=== If the backend information does not tell any limits, the frontend is always ok
        lMinVersion = CInt(Val(SAPConnection.CustomPropertyGet("VER_MIN_" & iComponentName)))
        ' Val reads the leading number of the property text, so trailing text is ignored and a
        ' text without a leading number counts as 0.
        lActVersion = CInt(Val(SAPConnection.CustomPropertyGet("VER_ACT_" & iComponentName)))
        Dim lRejectDueToVersion As Boolean, lShowMessage As Boolean, lWarning As Boolean
        ' A minimum above the build rejects, and a current build above it only warns; when both
        ' hold, the rejection branch below wins.
        lRejectDueToVersion = lMinVersion > lBExVersion
        lWarning = lActVersion > lBExVersion
        lShowMessage = lRejectDueToVersion Or lWarning
        '=== Prepare Information
        If lShowMessage Then
            ' Header message 000 is built only when a message will be shown. Its placeholders take
            ' the assembly name, this build and the backend's current build, even when the
            ' rejection came from the minimum.
            eMessageClass = "RS_FRONTEND_INIT"
            eComponentName = iAssembly.GetName.Name
            eAssemblyVersion = lBExVersion.ToString
            eAvailableVersion = lActVersion.ToString
            '== Basic Message to be saved for Assembly - Header as before
            eMessageHeader = BExTextPool.BWMessage(eMessageClass, "000", "Component &1: Current build &2, needed build &3", _
                                                    eDocuExists, eComponentName, eAssemblyVersion, eAvailableVersion)
        End If
        '=== Versionserror -> updatenecessary before working
        If lRejectDueToVersion Then
            ' These numbers are what the dialog overload tests to choose between the plain warning
            ' and the OK/Cancel prompt.
            eMessageNumber = "001"
            eMessageDetail = BExTextPool.BWMessage(eMessageClass, eMessageNumber, "Working is not possible, you have to update the frontend first", eDocuExists)
        ElseIf lWarning Then
            '=== For the moment it is weak, could be stronger
            eMessageNumber = "002"
            eMessageDetail = BExTextPool.BWMessage(eMessageClass, eMessageNumber, "You may continue your work, but you should update your frontend as soon as possible!", eDocuExists)
        End If
        ' True only when neither limit is above the build.
        CheckComponentVersion = Not lShowMessage
    End Function
#End Region
    ''' <summary>
    ''' Creates a connection for the purposes of our business explorer components.
    ''' </summary>
    ''' <param name="iForm">Explicit parent window which could be part of our application or can even be a GUI of another application that wants to
    ''' use the business explorer functions.</param>
    ''' <param name="iWithGUI">If there are <b>explicit BW function modules</b> that ask during execution
    ''' whether a <em>SAP GUI is available</em> we'll return <em>affirmative</em> if this is <b>true</b>.
    ''' This has no impact on how you can use the BExSAPConnection; when you access a connection via a Destination, you'll
    ''' be systematically asked for your user name and password in a GUI window attached to the provided form.
    ''' In a SOAP-environment we don't expect a GUI!
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LogOn(Optional ByVal iForm As Windows.Forms.Form = Nothing, Optional ByVal iWithGUI As Boolean = False, Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        ' Without a form, the value 1 is passed as the parent window handle, the same default the
        ' Integer overload uses.
        If iForm Is Nothing Then
            LogOn = LogOn(New System.IntPtr(1), iWithGUI,,, iDebugLevel)
        Else
            LogOn = LogOn(iForm.Handle, iWithGUI,,, iDebugLevel)
        End If
    End Function
    ''' <summary>
    ''' Closes and forgets the main connection and notifies listeners with a Nothing connection. The
    ''' cached interface objects are not cleared here.
    ''' </summary>
    Public Shared Sub LogOff()
        If Not (psConnection Is Nothing) Then
            psConnection.Close()
        End If
        psConnection = Nothing
        msConnected = False
        msConnectionStateChanged = True
        RaiseEvent MainConnectionChanged(New BExCommunicationEventArgs(Nothing))
    End Sub
    ''' <summary>
    ''' eBackEndError is passed on by reference, so the caller sees the flag set by the IntPtr
    ''' overload.
    ''' </summary>
    Public Shared Function LogOn(ByVal iWithGUI As Boolean, _
                    Optional ByVal iWHND As Integer = 1, _
                    Optional ByVal iKeepStatInfo As Boolean = False, _
                    Optional ByRef eBackEndError As Boolean = False, _
                    Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = _
                    BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        ' Passes the given handle as parent window; the default is 1.
        Return CommunicationFactory.LogOn(New IntPtr(iWHND), iWithGUI, iKeepStatInfo, eBackEndError, iDebugLevel)

    End Function

    ''' <summary>
    ''' Adopts a logon-control connection the caller already opened. No dialog is shown and the user
    ''' settings are not saved. The object is converted to the logon connection interface when it is
    ''' passed on.
    ''' </summary>
    Public Shared Function LogOnCOM(ByVal iComConnection As Object, _
                        Optional ByVal iDebugLevel As _
                        BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault, _
                        Optional ByVal iKeepStatInfo As Boolean = False) As BExSAPConnection
        Dim lSAPConnection As New BExSAPConnection
        Return CommunicationFactory.LogOnOpenUsingCOMConnection(lSAPConnection, iComConnection, iKeepStatInfo, iDebugLevel)
    End Function


    ''' <summary>
    ''' Internal use only, should be used
    ''' </summary>
    ''' <param name="iWHND">The window handle used for LogonControl</param>
    ''' <param name="iWithGUI">Specifies whether we are working with a GUI in our context</param>
    ''' <param name="iUser">The user</param>
    ''' <param name="iSystemID">The system-ID for the backend</param>
    ''' <param name="iAppServer">The application server to logon to</param>
    ''' <param name="iSysNo">The system number</param>
    ''' <param name="iClient">The client number</param>
    ''' <param name="iLanguage">The language</param>
    ''' <param name="iSNCName">The SNC-name of the externally created profile; 
    ''' Should contain something like "p:CN=AP1, OU personal folder, O=Example, C=DE"
    ''' </param>
    ''' <param name="iSNCQuality">Details about the quality of the SNC communication</param>
    ''' <param name="iKeepStatInfo">Specified whether during this specific communicaiton we should set up statistics related data</param>
    ''' <param name="iTicket">The ticket that should be used for our specific login</param>
    ''' <param name="iDebugLevel">Level of debugging traces to be written into our created RFC Connection or the override value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LogOnWithParameters(ByVal iWHND As IntPtr, _
                    ByVal iWithGUI As Boolean, _
                    ByVal iUser As String, _
                    ByVal iSystemID As String, _
                    ByVal iAppServer As String, ByVal iSysNo As Long, _
                    ByVal iClient As String, ByVal iLanguage As String, ByVal iSNCName As String, ByVal iSNCQuality As String, _
                    Optional ByVal iKeepStatInfo As Boolean = False, _
                    Optional ByVal iTicket As String = "", _
                    Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = _
                    BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Dim lLogonControl As Object
        Dim lSAPConnection As BExSAPConnection
        Dim lDest As New SAP.Connector.Destination

        ' The GUI and statistics choices are persisted to the user's isolated storage before the
        ' logon, so the IntPtr overload without these arguments reuses them later even if this
        ' logon fails.
        BExUserSettings.LogOnWithGUIAttached = iWithGUI
        BExUserSettings.KeepStatInfo = iKeepStatInfo
        BExUserSettings.Save()
        lSAPConnection = New BExSAPConnection
        BExTrace.WriteLine(TraceLevel.Verbose, "$ Prior Creation of Logon Control")
        ' The logon control is late bound through its COM ProgID, so each member call below is
        ' resolved at run time and a misspelt member fails only when it is reached.
        lLogonControl = CreateObject("SAP.LogonControl.1")
        lLogonControl.ApplicationName = "BEx"
        lLogonControl.Enable3D()
        '=== Obtain logon connection
        lLogonControl = lLogonControl.NewConnection
        ' The control object was replaced by the connection object it created; system, server,
        ' client, user and language all go onto that connection.
        lLogonControl.System = iSystemID
        lLogonControl.ApplicationServer = iAppServer
        ' CInt throws an OverflowException for a system number outside the Integer range.
        lLogonControl.SystemNumber = CInt(iSysNo)
        lLogonControl.Client = iClient
        lLogonControl.User = iUser
        lLogonControl.Language = iLanguage
        ' A ticket takes precedence: SNC settings are applied only when no ticket is given, and
        ' with neither the connection keeps its defaults.
        If iTicket <> "" Then
            lLogonControl.Ticket = iTicket
        ElseIf iSNCName <> "" Then
            lLogonControl.SNC = True
            lLogonControl.SNCName = iSNCName
            lLogonControl.sncquality = iSNCQuality
        End If
        If iWithGUI Then
            lLogonControl.RfcWithDialog = 1
        Else
            lLogonControl.RfcWithDialog = 0
        End If
        BExTrace.WriteLine(TraceLevel.Verbose, "$ Obtain Connection")
        ' With 4-byte pointers the handle is passed as Int32. The first attempt passes True as the
        ' second Logon argument; if that does not connect, all three SNC settings are cleared and
        ' a second attempt passes False. With 8-byte pointers there is a single attempt with the
        ' IntPtr itself.
        If 4 = System.IntPtr.Size Then
            BExTrace.WriteLine(TraceLevel.Verbose, "$ Logon with 4-Byte Handle")
            lLogonControl.Logon(iWHND.ToInt32, True)
            If lLogonControl.isconnected <> "1" Then
                lLogonControl.SNC = False
                lLogonControl.SNCName = ""
                lLogonControl.sncquality = ""
                lLogonControl.Logon(iWHND.ToInt32, False)
            End If
        Else
            BExTrace.WriteLine(TraceLevel.Verbose, "$ Logon with 8-Byte Handle")
            BExTrace.WriteLine("64 Byte System, beware")
            lLogonControl.Logon(iWHND, False)
        End If
        ' isConnected is compared with the string "1". A failed logon returns Nothing without
        ' touching the main connection or raising an event.
        If lLogonControl.isConnected = "1" Then
            ' The BExSAPConnection wraps a new Destination with no properties set here; the logon
            ' control connection attached to it carries the session.
            LogOnWithParameters = LogOnOpenUsingCOMConnection(New BExSAPConnection(lDest), lLogonControl, iKeepStatInfo, iDebugLevel)
            Dim lCheck As New BExCheckFrontend
            ' CheckFrontend receives the shared main connection. After a failed open, that is the
            ' connection held before, which can be Nothing.
            lCheck.CheckFrontend(SAPConnection)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Logs on without presetting system or user on the control. eBackEndError separates two
    ''' failures that both return Nothing. It is False when the control did not connect. It is True
    ''' when the control connected but the connection could not be adopted as the main connection.
    ''' </summary>
    Public Shared Function LogOn(ByVal iWHND As IntPtr, _
                            ByVal iWithGUI As Boolean, _
                            Optional ByVal iKeepStatInfo As Boolean = False, _
                        Optional ByRef eBackEndError As Boolean = False, _
                        Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = _
        BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Dim lLogonControl As Object
        Dim lSAPConnection As BExSAPConnection
        Dim lDest As New SAP.Connector.Destination
        Dim lStartTime As Long

        eBackEndError = False
        BExUserSettings.LogOnWithGUIAttached = iWithGUI
        BExUserSettings.KeepStatInfo = iKeepStatInfo
        BExUserSettings.Save()
        lSAPConnection = New BExSAPConnection
        BExTrace.WriteLine(TraceLevel.Verbose, "$ Prior Creation of Logon Control")
        lLogonControl = CreateObject("SAP.LogonControl.1")
        lLogonControl.ApplicationName = "BEx"
        lLogonControl.Enable3D()
        '=== Obtain logon connection
        lLogonControl = lLogonControl.NewConnection

        If iWithGUI Then
            lLogonControl.RfcWithDialog = 1
        Else
            lLogonControl.RfcWithDialog = 0
        End If
        BExTrace.WriteLine(TraceLevel.Verbose, "$ Obtain Connection")
        ' Only the pointer size decides how the handle is passed. Both branches pass False as the
        ' second argument, and there is no SNC retry here.
        If 4 = System.IntPtr.Size Then
            BExTrace.WriteLine(TraceLevel.Verbose, "$ Logon with 4-Byte Handle")
            lLogonControl.Logon(iWHND.ToInt32, False)
        Else
            BExTrace.WriteLine(TraceLevel.Verbose, "$ Logon with 8-Byte Handle")
            BExTrace.WriteLine("64 Byte System, beware")
            lLogonControl.Logon(iWHND, False)
        End If
        If lLogonControl.isConnected = "1" Then
            lStartTime = DateTime.Now.Ticks
            ' System messages are requested from the logon control before its connection is
            ' adopted.
            lLogonControl.SystemMessages()
            LogOn = LogOnOpenUsingCOMConnection(New BExSAPConnection(lDest), lLogonControl, iKeepStatInfo, iDebugLevel)
            Dim lCheck As New BExCheckFrontend
            lCheck.CheckFrontend(SAPConnection)
            ' Nothing here means LogOnOpenUsingCOMConnection failed after the control had
            ' connected, which is reported as a backend error.
            If LogOn Is Nothing Then
                eBackEndError = True
            End If
        Else
            eBackEndError = False
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Reuses the GUI and statistics choices persisted by an earlier logon, or False for both when
    ''' none were ever saved.
    ''' </summary>
    Public Shared Function LogOn(ByVal iWHND As IntPtr, Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Return CommunicationFactory.LogOn(iWHND, BExUserSettings.LogOnWithGUIAttached, BExUserSettings.KeepStatInfo,, iDebugLevel)
    End Function

    ''' <summary>
    ''' Logs on through the logon control using a destination's system data. It then opens a
    ''' separate RFC connection from what the control reports, and finally logs off the control
    ''' connection. Only the application server, the system number and either the ticket or the user
    ''' and password go into the new Destination, plus SAPGui when iWithGUI is set.
    ''' </summary>
    Public Shared Function LogOnPreset(ByVal iDest As Destination, _
                            ByVal iWHND As IntPtr, _
                            Optional ByVal iWithGUI As Boolean = False, _
                            Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Dim lLogonControl As SAPLogonCtrl.Connection
        Dim lSAPConnection As BExSAPConnection
        Dim lSAPLogonControl As SAPLogonCtrl.SAPLogonControlClass
        Dim lDest As New SAP.Connector.Destination

        lSAPConnection = New BExSAPConnection
        lSAPLogonControl = New SAPLogonCtrl.SAPLogonControlClass
        lSAPLogonControl.Language = iDest.Language
        lSAPLogonControl.Client = iDest.Client.ToString()
        lSAPLogonControl.System = iDest.SAPSystemName
        lSAPLogonControl.MessageServer = iDest.MsgServerHost
        lSAPLogonControl.ApplicationServer = iDest.AppServerHost
        lSAPLogonControl.SystemNumber = iDest.SystemNumber
        lSAPLogonControl.Enabled = False
        lSAPLogonControl.Default = True
        lLogonControl = lSAPLogonControl.NewConnection()
        ' Unlike LogOnWithParameters, the 4-byte branch makes a single attempt here.
        If 4 = System.IntPtr.Size Then
            lLogonControl.Logon(iWHND.ToInt32, False)
        Else
            BExTrace.WriteLine("64 Byte System, beware")
            lLogonControl.Logon(iWHND, False)
        End If
        If iWithGUI Then
            lDest.SAPGui = 1
        End If
        lDest.AppServerHost = lLogonControl.ApplicationServer
        lDest.SystemNumber = lLogonControl.SystemNumber
        ' An empty ticket leads to a user and password logon; the password the control reports is
        ' passed through PasswordDecode before use.
        If lLogonControl.Ticket = "" Then
            lDest.Username = lLogonControl.User
            lDest.Password = PasswordDecode(lLogonControl.Password)
            lSAPConnection = CommunicationFactory.LogOnOpen(New BExSAPConnection(lDest), , iDebugLevel)
        Else
            Dim lTicket As String
            lTicket = lLogonControl.Ticket
            lDest.MySAP_SSO2 = lTicket
            lSAPConnection = CommunicationFactory.LogOnOpen(New BExSAPConnection(lDest), , iDebugLevel)
            ' Connected reflects the LogOnOpen call just made, since LogOnOpen sets the flag True
            ' on success and False on failure. Only on failure is the ticket dropped and user and
            ' password tried instead.
            If Not Connected Then
                lDest.MySAP_SSO2 = ""
                lDest.Username = lLogonControl.User
                lDest.Password = PasswordDecode(lLogonControl.Password)
                lSAPConnection = CommunicationFactory.LogOnOpen(New BExSAPConnection(lDest), , iDebugLevel)
            End If
        End If
        ' The returned connection was built from the copied Destination, not from the control
        ' connection. The control connection is logged off here even when every open attempt
        ' failed.
        lLogonControl.Logoff()
        LogOnPreset = lSAPConnection
    End Function

    ''' <summary>
    ''' Logon using the provided easy (simple) parameters
    ''' </summary>
    ''' <param name="iDest">The parameters</param>
    ''' <returns>A valid, opened connection if successful</returns>
    ''' <remarks></remarks>
    Public Shared Function LogOn(ByVal iDest As SAP.Connector.Destination, Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        ' Opens a connection built from the destination as the main connection; the result is
        ' Nothing when opening fails.
        Dim lSAPConnection As New BExSAPConnection(iDest)
        LogOn = CommunicationFactory.LogOnOpen(lSAPConnection, , iDebugLevel)
    End Function

    ''' <summary>
    ''' Logon using the provided easy (simple) parameters
    ''' </summary>
    ''' <param name="iConnString">The parameters</param>
    ''' <remarks></remarks>
    Public Shared Sub LogOn(ByVal iConnString As String, Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = BExSAPConnection.BExDebugLevel.useDefault)
        ' Works like the Destination overload but takes a connection string. Being a Sub, it
        ' returns nothing, so callers learn the outcome from Connected and SAPConnection.
        Dim lSAPConnection As New BExSAPConnection(iConnString)
        CommunicationFactory.LogOnOpen(lSAPConnection, , iDebugLevel)
    End Sub

    ''' <summary>
    ''' Will NOT change the Communication Factory status, just use and close the passed connection.
    ''' </summary>
    ''' <param name="iSAPConnection"></param>
    ''' <remarks></remarks>
    Public Shared Sub LogOff(ByVal iSAPConnection As SAP.Connector.SAPConnection)
        ' The comparison is by reference. Only the object held as the main connection goes through
        ' the full LogOff with its event; any other connection is closed and disposed without
        ' touching shared state.
        If iSAPConnection Is psConnection Then
            LogOff()
        Else
            ' The argument is cast to the connector's Connection type to close and dispose it; a
            ' connection of another type makes the cast throw.
            CType(iSAPConnection, SAP.Connector.Connection).Close()
            CType(iSAPConnection, SAP.Connector.Connection).Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Internal function that simulates the existence of a false object to overwrite it later
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LogonFake() As BExSAPConnection
        ' Installs a generated connection as the main one without opening it, so Connected stays
        ' False and no MainConnectionChanged event is raised.
        Dim lNewConnnection As BExSAPConnection = BExSAPConnection.GenerateFakeConnection
        psConnection = lNewConnnection
        CommunicationFactory.msConnected = False
        Return lNewConnnection
    End Function

    ''' <summary>
    ''' Shared open path for connections built from a Destination or a string. The new connection is
    ''' installed as the main one before Open, so getters called from then on bind to it. On any
    ''' failure the previous main connection is put back, Connected becomes False, and Nothing is
    ''' returned without an event.
    ''' </summary>
    Private Shared Function LogOnOpen(ByVal iConnection As BExSAPConnection, _
                               Optional ByVal iKeepStatisticInfo As Boolean = False, _
                              Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel = _
    BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Dim lPreviousConn As BExSAPConnection

        Try
            BExTrace.WriteLine( _
              TraceLevel.Info, "$ Logon using iConnection " & iConnection.Connection.ConnectionString _
              )

            lPreviousConn = psConnection
            psConnection = iConnection
            ' Open runs after the swap, so a failing Open still reaches the restore in the handler
            ' below.
            iConnection.Open()
            CommunicationFactory.msConnected = True

            ' Set through SetCommunicationMethod, so a change of method drops the cached
            ' interface objects.
            SetCommunicationMethod(CommunicationFactory.BExCommunicationMethod.RFC)
            ' The system-information and version step runs inside the Try, so an exception from it
            ' also counts as a failed logon even though Open succeeded.
            iConnection.ObtainSystemInformationandCheckVersion(, iKeepStatisticInfo, iDebugLevel)
            psKeepStatisticInfo = iKeepStatisticInfo
            BExTrace.WriteLine( _
                TraceLevel.Info, "$ Successfully obtained connection " & iConnection.Connection.ConnectionString _
                )
        Catch lAbortEx As System.Threading.ThreadAbortException
            ' Thread abort and interrupt propagate without the rollback in the general handler,
            ' which leaves iConnection installed as the main connection.
            Throw lAbortEx
        Catch lInterruptEx As System.Threading.ThreadInterruptedException
            Throw lInterruptEx
        Catch lEx As Exception
            BExTrace.WriteException( _
                "$Logon", _
                lEx _
                )
            iConnection = Nothing
            psConnection = lPreviousConn
            CommunicationFactory.msConnected = False
            LogOnOpen = Nothing
            Exit Function
        End Try
        ' The event fires only after complete success and outside the Try, so an exception thrown
        ' by a listener reaches the caller instead of being treated as a failed logon.
        RaiseEvent MainConnectionChanged(New BExCommunicationEventArgs(iConnection))
        LogOnOpen = iConnection
    End Function

    ''' <summary>
    ''' Adopts an already open logon-control connection instead of calling Open. Connected is taken
    ''' from the connection's IsOpen state rather than forced True. The rollback on failure matches
    ''' LogOnOpen, but there are no separate handlers for thread abort or interrupt, so those also
    ''' trigger it.
    ''' </summary>
    Private Shared Function LogOnOpenUsingCOMConnection(ByVal iConnection As BExSAPConnection, _
                                                        ByVal iComConnection As SAPLogonCtrl._CSAPLogonConnection, _
                                                        Optional ByVal iKeepStatisticInfo As Boolean = False, _
                                                        Optional ByVal iDebugLevel As BExSAPConnection.BExDebugLevel _
                                                            = BExSAPConnection.BExDebugLevel.useDefault) As BExSAPConnection
        Dim lStartTime As DateTime
        Dim lStart As Long
        Dim lPreviousConn As BExSAPConnection = psConnection
        Try
            BExTrace.WriteLine( _
                TraceLevel.Info, "$ Logon using iConnection " & iConnection.Connection.ConnectionString _
                )
            ' The COM connection is attached before the object becomes the main connection, so a
            ' failure here leaves the previous main connection untouched.
            iConnection.SetCOMConnection(iComConnection)

            ' As in LogOnOpen, the earlier main connection is put back when a later step
            ' fails.
            psConnection = iConnection
            CommunicationFactory.msConnected = iConnection.Connection.IsOpen
            SetCommunicationMethod(CommunicationFactory.BExCommunicationMethod.RFC)
            lStartTime = DateTime.Now
            lStart = lStartTime.Ticks
            iConnection.ObtainSystemInformationandCheckVersion(, iKeepStatisticInfo, iDebugLevel)
            psKeepStatisticInfo = iKeepStatisticInfo
            BExTrace.WriteLine( _
                TraceLevel.Info, "$ Successfully obtained connection " & iConnection.Connection.ConnectionString _
                )
            BExTrace.WriteLine( _
               TraceLevel.Info, "$ Connection Information=" & iConnection.TraceInfoStringLong _
               )
        Catch lEx As Exception
            BExTrace.WriteException( _
                "$Logon", _
                lEx _
                )
            iConnection = Nothing
            psConnection = lPreviousConn
            CommunicationFactory.msConnected = False
            LogOnOpenUsingCOMConnection = Nothing
            Exit Function
        End Try
        lStartTime = DateTime.Now
        lStart = lStartTime.Ticks

        RaiseEvent MainConnectionChanged(New BExCommunicationEventArgs(iConnection))
        LogOnOpenUsingCOMConnection = iConnection
    End Function

    ''' <summary>
    ''' Clears the cached interface objects only when the method really changes, so a repeated call
    ''' with the current method, as each logon makes with RFC, keeps them. psSUNI,
    ''' psRSBOLAP_BICS_CONSUMER and psRSBOLAP_BICS are not among the fields cleared.
    ''' </summary>
    Public Shared Sub SetCommunicationMethod(ByVal iMethod As BExCommunicationMethod)
        If iMethod <> CommunicationFactory.psCommunicationMethod Then
            psRZX0 = Nothing
            psRZX2 = Nothing
            psRSWAD = Nothing
            psRRXWS = Nothing
            psRSAH = Nothing ' RSAH
            psRSR_XLS_RFC = Nothing
            psRSOBJS_RFC_INTERFACE = Nothing
            psRS_BEX_REPORT_RFC = Nothing
            psRS_MIME_BROWSER_RFC = Nothing
            psRSFECrfc = Nothing
        End If
        CommunicationFactory.psCommunicationMethod = iMethod
    End Sub
#End Region
#Region "Preparing Returned values for Callers"
    ''' <summary>
    ''' Runs on the worker thread started by Prepare. For each requested group it creates that
    ''' group's implementation and runs its preparation, either the instance InitPrepare or the
    ''' shared Prepare.
    ''' </summary>
    Private Class PrepareLoader
        Friend fFunctionGroups() As EnumFuncGroup
        Public Sub PrepareExec()
            BExTrace.WriteLine("$ Load Started")
            ' Groups are handled in array order, and a duplicate entry is prepared again. RRY1,
            ' RS_ADOB and any other value without a case fall into Case Else and are skipped.
            For Each lGroup As EnumFuncGroup In fFunctionGroups
                Select Case lGroup
                    Case EnumFuncGroup.RRXWS
                        Dim lRRXWS As New RRXWSrfc
                        lRRXWS.InitPrepare()
                    Case EnumFuncGroup.RSAH
                        Dim lRSAH As New RSAHrfc
                        lRSAH.InitPrepare()
                    Case EnumFuncGroup.RZX0
                        Dim lRZX0 As New RZX0rfc
                        lRZX0.InitPrepare()
                    Case EnumFuncGroup.RZX2
                        Dim lRZX2 As New RZX2standalone
                        lRZX2.InitPrepare()
                    Case EnumFuncGroup.RSWAD
                        Dim lRSWAD As New RSWADrfc
                        lRSWAD.InitPrepare()

                    Case EnumFuncGroup.RSOBJS_RFC_INTERFACE
                        ' For this group only the constructor runs; no preparation method is
                        ' called.
                        Dim lRSOBJS_RFC_INTERFACE As New RSOBJS_RFC_INTERFACErfc
                    Case EnumFuncGroup.RSR_XLS_RFC
                        Dim lRSR_XLS_RFC As New RSR_XLS_RFCrfc
                        lRSR_XLS_RFC.InitPrepare()
                    Case EnumFuncGroup.RS_BEX_REPORT_RFC
                        Dim lRS_BEX_REPORT_RFC As New RS_BEX_REPORT_RFCrfc
                        RS_BEX_REPORT_RFCrfc.Prepare()
                    Case EnumFuncGroup.RS_MIME_BROWSER_RFC
                        Dim lRS_MIME_BROWSER_RFC As New RS_MIME_BROWSER_RFCrfc
                        RS_MIME_BROWSER_RFCrfc.Prepare()
                    Case EnumFuncGroup.RSFECrfc
                        Dim lRSFECFC As New Global.dramevel.bi.et.Communication.RSFECrfc
                        Global.dramevel.bi.et.Communication.RSFECrfc.Prepare()
                    Case Else
                End Select
            Next
            BExTrace.WriteLine("$ Prepare Load Done")
        End Sub
    End Class

    ''' <summary>
    ''' Starts the preparation on a background thread, so the caller does not wait and the thread
    ''' does not keep the process alive. Errors while creating or configuring the thread are shown
    ''' in message boxes instead of being thrown.
    ''' </summary>
    Public Shared Sub Prepare(ByVal iFGroups() As EnumFuncGroup, Optional ByVal iThreadPriority As System.Threading.ThreadPriority = ThreadPriority.Lowest)
        Dim lLoader As New PrepareLoader
        lLoader.fFunctionGroups = iFGroups
        Dim lThread As Thread
        Try
            lThread = New Thread(AddressOf lLoader.PrepareExec)
        Catch ex As Exception
            MsgBox("threadcreation: " & ex.Message)
        End Try
        lThread.Name = "PrepareRFC"
        '* thread used instead of seperate process
        Try
            ' IsBackground and Priority must be set before Start. The default Lowest priority
            ' schedules the work behind threads of normal priority.
            lThread.IsBackground = True
            lThread.Priority = iThreadPriority
            lThread.Start()
        Catch ex As Exception
            MsgBox("treadsetpriority: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requests seven groups at lowest priority. RS_ADOB and RRY1 have no case in the loader, so
    ''' five are actually prepared.
    ''' </summary>
    Public Shared Sub PrepareWAD()
        Prepare(New EnumFuncGroup() {EnumFuncGroup.RZX0, EnumFuncGroup.RSWAD, EnumFuncGroup.RS_ADOB, _
                                     EnumFuncGroup.RRXWS, _
                                     EnumFuncGroup.RRY1, EnumFuncGroup.RSAH, EnumFuncGroup.RZX2}, _
            ThreadPriority.Lowest)
    End Sub
    ''' <summary>
    ''' Like PrepareWAD without RSWAD and RS_ADOB. Of the five groups, RRY1 is skipped by the
    ''' loader, so four are prepared.
    ''' </summary>
    Public Shared Sub PrepareTW()
        Prepare(New EnumFuncGroup() {EnumFuncGroup.RZX0, _
                                     EnumFuncGroup.RRXWS, _
                                     EnumFuncGroup.RRY1, EnumFuncGroup.RSAH, EnumFuncGroup.RZX2}, _
            ThreadPriority.Lowest)

    End Sub
    ''' <summary>
    ''' Pushes the current main connection into the cached interface objects of the listed groups.
    ''' Each access goes through the shared getter, which may first create the object for the
    ''' current method or throw ExceptionMethodNotSupported; groups without a case are ignored.
    ''' Although all the state is shared, this is an instance method and needs a
    ''' CommunicationFactory instance.
    ''' </summary>
    Public Sub SetConnection(ByVal iFGroups() As EnumFuncGroup)
        For Each lGroup As EnumFuncGroup In iFGroups
            Select Case lGroup
                Case EnumFuncGroup.RRXWS
                    RRXWS.SAPConnection = psConnection
                Case EnumFuncGroup.RSAH
                    RSAH.SAPConnection = psConnection
                Case EnumFuncGroup.RZX0
                    RZX0.SAPConnection = psConnection
                Case EnumFuncGroup.RZX2
                    RZX2.SAPConnection = psConnection
                Case EnumFuncGroup.RSWAD
                    RSWAD.SAPConnection = psConnection
                Case EnumFuncGroup.RSOBJS_RFC_INTERFACE
                    RSOBJS_RFC_INTERFACE.SAPConnection = psConnection
                Case EnumFuncGroup.RSR_XLS_RFC
                    RSR_XLS_RFC.SAPConnection = psConnection
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Created once under the RFC method and bound to the main connection at that moment.
    ''' Afterwards the cached object is returned without checking its connection, until
    ''' SetCommunicationMethod clears it. Every other method throws ExceptionMethodNotSupported.
    ''' </summary>
    Public Shared ReadOnly Property RSR_XLS_RFC() As IRSR_XLS_RFC
        Get
            If psRSR_XLS_RFC Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RRY1")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RRY1")
                    Case BExCommunicationMethod.RFC
                        If psRSR_XLS_RFC Is Nothing Then
                            psRSR_XLS_RFC = New RSR_XLS_RFCrfc
                        End If
                        psRSR_XLS_RFC.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RRY1")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RRY1")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RRY1")
                End Select
            End If
            RSR_XLS_RFC = psRSR_XLS_RFC
        End Get
    End Property

    ''' <summary>
    ''' Same create-once RFC pattern as RSR_XLS_RFC. SetCommunicationMethod does not clear this
    ''' field, so the first object created stays cached with the connection it was bound to then.
    ''' </summary>
    Public Shared ReadOnly Property RSBOLAP_BICS_CONSUMER() As IRSBOLAP_BICS_CONSUMER
        Get
            If psRSBOLAP_BICS_CONSUMER Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.RFC
                        If psRSBOLAP_BICS_CONSUMER Is Nothing Then
                            psRSBOLAP_BICS_CONSUMER = New RSBOLAP_BICS_CONSUMERrfc
                        End If
                        psRSBOLAP_BICS_CONSUMER.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSBOLAP_BICS_CONSUMER")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSBOLAP_BICS_CONSUMER")
                End Select
            End If
            RSBOLAP_BICS_CONSUMER = psRSBOLAP_BICS_CONSUMER
        End Get
    End Property

    ''' <summary>
    ''' Same create-once RFC pattern and lifetime as RSBOLAP_BICS_CONSUMER; this field is not
    ''' cleared by SetCommunicationMethod either.
    ''' </summary>
    Public Shared ReadOnly Property RSBOLAP_BICS() As IRSBOLAP_BICS
        Get
            If psRSBOLAP_BICS Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.RFC
                        If psRSBOLAP_BICS Is Nothing Then
                            psRSBOLAP_BICS = New RSBOLAP_BICSrfc
                        End If
                        psRSBOLAP_BICS.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RSBOLAP_BICS_CONSUMER")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSBOLAP_BICS_CONSUMER")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSBOLAP_BICS_CONSUMER")
                End Select
            End If
            RSBOLAP_BICS = psRSBOLAP_BICS
        End Get
    End Property

    ''' <summary>
    ''' RFC-only object created once; its connection is assigned only at creation, and
    ''' SetCommunicationMethod clears it on a method change.
    ''' </summary>
    Public Shared ReadOnly Property RS_BEX_REPORT_RFC() As IRS_BEX_REPORT_RFC
        Get
            If psRS_BEX_REPORT_RFC Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RS_BEX_REPORT")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RS_BEX_REPORT_RFC")
                    Case BExCommunicationMethod.RFC
                        If psRS_BEX_REPORT_RFC Is Nothing Then
                            psRS_BEX_REPORT_RFC = New RS_BEX_REPORT_RFCrfc
                        End If
                        psRS_BEX_REPORT_RFC.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RS_BEX_REPORT_RFC")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RS_BEX_REPORT_RFC")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RS_BEX_REPORT_RFC")
                End Select
            End If
            RS_BEX_REPORT_RFC = psRS_BEX_REPORT_RFC
        End Get
    End Property

    ''' <summary>
    ''' Cached in psRS_MIME_BROWSER_RFC and created only under RFC; later calls return the cached
    ''' object unchanged until a method change clears it.
    ''' </summary>
    Public Shared ReadOnly Property RS_MIME_BROWSER() As IRS_MIME_BROWSER_RFC
        Get
            If psRS_MIME_BROWSER_RFC Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RS_MIME_BROWSER")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RS_MIME_BROWSER_RFC")
                    Case BExCommunicationMethod.RFC
                        If psRS_MIME_BROWSER_RFC Is Nothing Then
                            psRS_MIME_BROWSER_RFC = New RS_MIME_BROWSER_RFCrfc
                        End If
                        psRS_MIME_BROWSER_RFC.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RS_MIME_BROWSER_RFC")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RS_MIME_BROWSER_RFC")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RS_MIME_BROWSER_RFC")
                End Select
            End If
            RS_MIME_BROWSER = psRS_MIME_BROWSER_RFC
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt or rebound when nothing is cached or the cached object's connection is not the
    ''' current main connection, compared by reference. File and GUI create their implementation
    ''' without assigning a connection. RFC and Standalone assign the main connection each time the
    ''' check fires, and SOAP throws.
    ''' </summary>
    Public Shared ReadOnly Property RZX0() As IRZX0
        Get
            If psRZX0 Is Nothing OrElse psRZX0.SAPConnection IsNot _
                    psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        If psRZX0 Is Nothing Then
                            psRZX0 = New RZX0file
                        End If
                    Case BExCommunicationMethod.GUI
                        If psRZX0 Is Nothing Then
                            psRZX0 = New RZX0gui
                        End If
                    Case BExCommunicationMethod.RFC
                        If psRZX0 Is Nothing Then
                            psRZX0 = New RZX0rfc
                        End If
                        psRZX0.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RZX0")
                    Case BExCommunicationMethod.Standalone
                        If psRZX0 Is Nothing Then
                            psRZX0 = New RZX0standalone
                        End If
                        psRZX0.SAPConnection = psConnection
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RZX0")
                End Select
            End If
            RZX0 = psRZX0
        End Get
    End Property

    ''' <summary>
    ''' RFC is the only supported method. The object is created once and rebound whenever the main
    ''' connection has been replaced.
    ''' </summary>
    Public Shared ReadOnly Property RSOBJS_RFC_INTERFACE() As _
        IRSOBJS_RFC_INTERFACE
        Get
            If psRSOBJS_RFC_INTERFACE Is Nothing OrElse psRSOBJS_RFC_INTERFACE.SAPConnection IsNot _
                    psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.RFC
                        If psRSOBJS_RFC_INTERFACE Is Nothing Then
                            psRSOBJS_RFC_INTERFACE = New _
                              RSOBJS_RFC_INTERFACErfc
                        End If
                        psRSOBJS_RFC_INTERFACE.SAPConnection = _
                          psConnection
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSOBJS_RFC_INTERFACE")
                End Select
            End If
            RSOBJS_RFC_INTERFACE = psRSOBJS_RFC_INTERFACE
        End Get
    End Property

    ''' <summary>
    ''' RFC uses RRXWSrfc and Standalone uses RRXWSstandalone. Both rebind to the main connection
    ''' when it changes; File, GUI and SOAP throw.
    ''' </summary>
    Public Shared ReadOnly Property RRXWS() As IRRXWS
        Get
            If psRRXWS Is Nothing OrElse psRRXWS.SAPConnection IsNot _
                    psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RRXWS")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RRXWS")
                    Case BExCommunicationMethod.RFC
                        If psRRXWS Is Nothing Then
                            psRRXWS = New RRXWSrfc
                        End If
                        psRRXWS.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RRXWS")
                    Case BExCommunicationMethod.Standalone
                        If psRRXWS Is Nothing Then
                            psRRXWS = New RRXWSstandalone
                        End If
                        psRRXWS.SAPConnection = psConnection
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RRXWS")
                End Select
            End If
            RRXWS = psRRXWS
        End Get
    End Property

    ''' <summary>
    ''' RFC and Standalone both use RZX2standalone and bind it to the main connection; the other
    ''' methods throw.
    ''' </summary>
    Public Shared ReadOnly Property RZX2() As IRZX2
        Get
            If psRZX2 Is Nothing OrElse psRZX2.SAPConnection IsNot _
                     psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RZX2")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RZX2")
                    Case BExCommunicationMethod.RFC
                        If psRZX2 Is Nothing Then
                            psRZX2 = New RZX2standalone
                        End If
                        psRZX2.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RZX2")
                    Case BExCommunicationMethod.Standalone
                        If psRZX2 Is Nothing Then
                            psRZX2 = New RZX2standalone
                        End If
                        psRZX2.SAPConnection = psConnection
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RZX2")
                End Select
            End If
            RZX2 = psRZX2
        End Get
    End Property

    ''' <summary>
    ''' Only RFC creates an object. Standalone has an empty case and returns whatever is cached,
    ''' which can be Nothing; the other methods throw.
    ''' </summary>
    Public Shared ReadOnly Property RSWAD() As IRSWAD
        Get
            If psRSWAD Is Nothing OrElse psRSWAD.SAPConnection IsNot _
              psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RSWAD")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSWAD")
                    Case BExCommunicationMethod.RFC
                        If psRSWAD Is Nothing Then
                            psRSWAD = New RSWADrfc
                        End If
                        psRSWAD.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RSWAD")
                    Case BExCommunicationMethod.Standalone
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSWAD")
                End Select
            End If
            RSWAD = psRSWAD
        End Get
    End Property
    ''' <summary>
    ''' RFC only. Standalone has no case of its own and throws through Case Else.
    ''' </summary>
    Public Shared ReadOnly Property RSAH() As IRSAH
        Get
            If psRSAH Is Nothing OrElse psRSAH.SAPConnection IsNot _
                     psConnection Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RZX2")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RZX2")
                    Case BExCommunicationMethod.RFC
                        If psRSAH Is Nothing Then
                            psRSAH = New RSAHrfc
                        End If
                        psRSAH.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RSAH")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSAH")
                End Select
            End If
            RSAH = psRSAH
        End Get
    End Property
    ''' <summary>
    ''' Created once under RFC like RSR_XLS_RFC; SetCommunicationMethod clears it on a method
    ''' change.
    ''' </summary>
    Public Shared ReadOnly Property RSFECrfc() As IRSFEC
        Get
            If psRSFECrfc Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "RSFECrfc")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSFECrfc")
                    Case BExCommunicationMethod.RFC
                        If psRSFECrfc Is Nothing Then
                            psRSFECrfc = New Global.dramevel.bi.et.Communication.RSFECrfc
                        End If
                        psRSFECrfc.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "RSFECrfc")
                    Case BExCommunicationMethod.Standalone
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "RSFECrfc")
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "RSFECrfc")
                End Select
            End If
            RSFECrfc = psRSFECrfc
        End Get
    End Property

    ''' <summary>
    ''' Visible only within the assembly. Under RFC the object is created and bound once, and
    ''' Standalone returns the cached value, which can be Nothing; the other methods throw.
    ''' SetCommunicationMethod does not clear this field.
    ''' </summary>
    Friend Shared ReadOnly Property SUNI() As ISUNI
        Get
            If psSUNI Is Nothing Then
                Select Case psCommunicationMethod
                    Case BExCommunicationMethod.File
                        Throw New ExceptionMethodNotSupported( _
                          "File", "SUNI")
                    Case BExCommunicationMethod.GUI
                        Throw New ExceptionMethodNotSupported( _
                          "GUI", "SUNI")
                    Case BExCommunicationMethod.RFC
                        Dim lStart As Long = DateTime.Now.Ticks
                        psSUNI = New SUNIrfc
                        psSUNI.SAPConnection = psConnection
                    Case BExCommunicationMethod.SOAP
                        Throw New ExceptionMethodNotSupported( _
                          "Soap", "SUNI")
                    Case BExCommunicationMethod.Standalone
                    Case Else
                        Throw New ExceptionMethodNotSupported( _
                          "<other>", "SUNI")
                End Select
            End If
            SUNI = psSUNI
        End Get
    End Property

    ''' <summary>
    ''' Turns a string of decimal digit characters back into text. Groups of three characters are
    ''' read starting at the second character, and each group gives a three-digit number. That
    ''' number minus 48, minus the zero-based position of the group, is the resulting character
    ''' code.
    ''' </summary>
    Private Shared Function PasswordDecode(ByVal iString As String) As String
        Dim lIndex As Integer, lInt As Integer

        ' With fewer than two characters the loop body never runs and the function returns
        ' Nothing.
        Do While lIndex < iString.Length - 1
            lInt = (Asc(iString.Chars(lIndex + 1)) - 48) * 100 + ( _
                        Asc(iString.Chars(lIndex + 2)) - 48) * 10 + ( _
                        Asc(iString.Chars(lIndex + 3)) - 48)
            ' lIndex \ 3 is the zero-based group number because lIndex advances by three per
            ' group. For example, the group read at lIndex 6 is the third group, so 48 plus 2 is
            ' subtracted.
            PasswordDecode &= Chr(lInt - 48 - (lIndex \ 3))
            lIndex += 3
        Loop
    End Function
#End Region
#Region "Error handling"
    ''' <summary>
    ''' Handles returned subrc (internal retun value) of a RFC call.<br/>
    ''' Redirects to HandleSubRc(iSubrc, iMsgTitle, iHideSuccessMessage, False, eIsError) with iIsModal=False
    ''' </summary>
    ''' <param name="iSubrc"></param>
    ''' <param name="iMsgTitle"></param>
    ''' <param name="eIsError"></param>
    ''' <remarks></remarks>
    Public Shared Sub HandleSubRc(ByVal iSubrc As Integer, _
                                  ByVal iMsgTitle As String, _
                                  ByRef eIsError As Boolean)
        Dim lMsg As String
        Dim lDocuExists As Boolean
        '=== Implemented by additional Dialog
        If iSubrc <> CRfcError.RfcErrorCall Then
            ' Every other code, including 0, leads to DisplayR3Messages, which shows a message box
            ' in every case, also for success and info messages.
            DisplayR3Messages(iMsgTitle, eIsError)
        Else
            ' RfcErrorCall, 20000, gets the generic BEX_RFC 000 text, as noted on the enum member,
            ' and always counts as an error.
            lMsg = BExTextPool.BWMessage("BEX_RFC", "000", "The RFC call failed", lDocuExists)
            MsgBox(lMsg, MsgBoxStyle.Critical, iMsgTitle)
            eIsError = True
        End If
    End Sub

    Private Shared Sub DisplayR3Messages(ByVal iMsgTitle As String, ByRef eIsError As Boolean)
        Dim lMsgText As String
        Dim lMsgNumber As String
        Dim lMsgClass As String
        Dim lClass As String
        Dim lLastMessage As RZX0.RRX_MESG
        Dim lMsgTable As RZX0.RRX_MESGTable
        Dim lSubrc As Integer

        RZX0.rszxMessagesGet("1", lMsgTable, lSubrc)
        ' Count is read only when the left side holds, so a Nothing table is never dereferenced.
        If lSubrc = 0 And (Not lMsgTable Is Nothing) AndAlso lMsgTable.Count > 0 Then
            lLastMessage = lMsgTable(lMsgTable.Count() - 1)
            lMsgClass = lLastMessage.ARBGB
            lMsgNumber = lLastMessage.TXTNR
            lClass = lLastMessage.MSGTY
            lMsgText &= lLastMessage.TEXT
        End If
        ' With no message, or a last message without a type, the result is treated as an error and
        ' any backend text is replaced by a generic one.
        If Len(lClass) = 0 Then
            lClass = "E"
            lMsgText = "Operation failed! No detailed error information from backend available"
        End If
        Select Case lClass
            Case RBcMsgAbort
                '=== Always diplayed
                MsgBox(lMsgText, MsgBoxStyle.Critical, iMsgTitle)
                eIsError = True

            Case RBcMsgError
                '=== Always diplayed
                MsgBox(lMsgText, MsgBoxStyle.Exclamation, iMsgTitle)
                eIsError = True

            Case RBcMsgWarning, RBcMsgSuccess, RBcMsgInfo
                '=== Always diplayed as Info
                eIsError = False
                MsgBox(lMsgText, MsgBoxStyle.Information, iMsgTitle)

            Case Else
                ' An unknown type shows a generic box without a title and leaves eIsError as the
                ' caller passed it.
                MsgBox("Invalid error message type!", MsgBoxStyle.Critical)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Selects which implementation the getters build. RFC is 0 and therefore the value of an unset
    ''' field.
    ''' </summary>
    Public Enum BExCommunicationMethod
        RFC
        File
        GUI
        SOAP
        Standalone
        ''' <summary>
        ''' RZX0 is an alias sharing the value of File, so a Select Case on File also matches it.
        ''' </summary>
        RZX0 = File
    End Enum
    ''' <summary>
    ''' HandleSubRc compares a subrc only against RfcErrorCall; the other two members are not tested
    ''' in this class.
    ''' </summary>
    Public Enum CRfcError
        RfcErrorCall = 20000 'MsgClass BEX_RFC Number 000
        RfcErrorDuringReconnect = 20001 'MsgClass BEX_RFC Number 001
        RfcErrorAfterReconnect = 20002 'MsgClass BEX_RFC Number 002
    End Enum
    ''' <summary>
    ''' These values travel in the arrays passed to Prepare and SetConnection. RRY1 and RS_ADOB have
    ''' no case in either method.
    ''' </summary>
    Public Enum EnumFuncGroup
        RSAH = 1
        RZX0 = 2
        RZX2 = 3
        RSWAD = 4
        RRXWS = 5
        RRY1 = 6
        RS_ADOB = 8
        RSOBJS_RFC_INTERFACE = 9
        RSR_XLS_RFC = 10
        RS_BEX_REPORT_RFC = 11
        RS_MIME_BROWSER_RFC = 12
        RSFECrfc = 13
    End Enum

    ''' <summary>
    ''' Installs a connection built from a destination and supplied system information as the main
    ''' one without opening it. Connected is False and no MainConnectionChanged event is raised.
    ''' </summary>
    Public Shared Function SimulateSystem(ByVal iDest As Destination, _
                                          ByVal iSimulatedSystemInfo As BExSAPConnection.MEMBERS) _
                                          As BExSAPConnection
        psConnection = New BExSAPConnection(iDest, iSimulatedSystemInfo)
        msConnected = False
        Return psConnection
    End Function

    ''' <summary>
    ''' A Shared event can be raised only inside its declaring class, so these Friend helpers let
    ''' other types in the assembly signal the start and end of a call.
    ''' </summary>
    Friend Shared Sub RaiseRFCStarted(ByVal iName As String, ByVal iTag As Object)
        RaiseEvent RFCStarted(iName, iTag)
    End Sub

    Friend Shared Sub RaiseRFCEnded(ByVal iName As String, ByVal iTag As Object)
        RaiseEvent RFCEnded(iName, iTag)
    End Sub

    ''' <summary>
    ''' Per-user settings stored as XML in isolated storage and loaded once by the shared
    ''' constructor. The properties change only the in-memory copy, and only Save writes it back.
    ''' </summary>
    Public Class BExUserSettings
        Private Shared psUserSettings As UserSettings
        Shared Sub New()
            LoadSettings()
        End Sub

        ''' <summary>
        ''' A missing file, or XML the serializer cannot read, is traced and leaves the settings at
        ''' their defaults, all False. Any other exception escapes the shared constructor and makes
        ''' the class unusable for the rest of the process.
        ''' </summary>
        Private Shared Sub LoadSettings()
            Dim lXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(BExUserSettings.UserSettings))
            Dim lStream As System.IO.IsolatedStorage.IsolatedStorageFileStream
            Dim lDeserialized As BExUserSettings.UserSettings
            Dim lBuffer() As Byte

            Try
                ' GetUserStoreForAssembly scopes the file to the current user and this assembly,
                ' so another user or assembly keeps separate settings.
                lStream = New System.IO.IsolatedStorage.IsolatedStorageFileStream("BExCommunication.xml", _
                    IO.FileMode.Open, System.IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForAssembly)
                ' The whole file is read into a buffer first and then deserialized from a
                ' MemoryStream.
                ReDim lBuffer(CInt(lStream.Length - 1))
                lStream.Read(lBuffer, 0, CInt(lStream.Length))
                Dim lMemStream As New System.IO.MemoryStream(lBuffer)

                lDeserialized = CType(lXmlSerializer.Deserialize(lMemStream), BExUserSettings.UserSettings)
                psUserSettings = lDeserialized
            Catch fnfe As System.IO.FileNotFoundException
                Trace.WriteLine("CommunicationFactory.UserSettings.LoadSettings: " + fnfe.Message)
            Catch ioe As System.InvalidOperationException
                Trace.WriteLine("CommunicationFactory.UserSettings.LoadSettings: " + ioe.Message)
            End Try

            ' lStream is still Nothing here when opening the file failed.
            If lStream IsNot Nothing Then
                lStream.Close()
            End If
        End Sub

        ''' <summary>
        ''' Overwrites the file with the current settings on every call; LogOnWithParameters and the
        ''' full IntPtr LogOn call it before logging on.
        ''' </summary>
        Friend Shared Sub [Save]()
            Dim lXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(BExUserSettings.UserSettings))
            Dim lStream As New System.IO.IsolatedStorage.IsolatedStorageFileStream("BExCommunication.xml", _
                IO.FileMode.Create, System.IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForAssembly)
            ' The structure is written even if it was never loaded, so the first Save creates a
            ' file with all fields False unless properties were set before.
            lXmlSerializer.Serialize(lStream, psUserSettings)
            lStream.Close()
        End Sub

        ''' <summary>
        ''' Each property reads or writes a field of the shared structure in place; nothing reaches
        ''' storage until Save.
        ''' </summary>
        Public Shared Property LogOnWithGUIAttached() As Boolean
            Get
                LogOnWithGUIAttached = psUserSettings.LogOnWithGuiAttached
            End Get
            Set(ByVal Value As Boolean)
                psUserSettings.LogOnWithGuiAttached = Value

            End Set
        End Property

        Public Shared Property KeepStatInfo() As Boolean
            Get
                KeepStatInfo = psUserSettings.KeepStatInfo
            End Get
            Set(ByVal Value As Boolean)
                psUserSettings.KeepStatInfo = Value
            End Set
        End Property

        Public Shared Property DisplayMessagesAutomatically() As Boolean
            Get
                DisplayMessagesAutomatically = psUserSettings.DisplayMessagesAutomatically
            End Get
            Set(ByVal value As Boolean)
                psUserSettings.DisplayMessagesAutomatically = value
            End Set
        End Property

        ''' <summary>
        ''' The serialized shape of the settings file. Field names become XML element names, so
        ''' renaming one loses the saved value on the next load.
        ''' </summary>
        Public Structure UserSettings
            Public LogOnWithGuiAttached As Boolean
            Public KeepStatInfo As Boolean
            <Xml.Serialization.XmlElement(IsNullable:=False)> Public DisplayMessagesAutomatically As Boolean
        End Structure
    End Class
#Region "Startup connection"
    ''' <summary>
    ''' Starts the initialization on a named thread and returns at once. New threads are foreground
    ''' threads by default, so the process does not exit before this one ends.
    ''' </summary>
    Public Shared Sub DoInit()
        Dim lThread As New Thread(AddressOf DoInitThreaded)
        lThread.Name = "InitConnection"

        lThread.Start()
    End Sub

    ''' <summary>
    ''' Runs SUNIrfc.Init and then RSR_XLS_RFCrfc.Init. An exception in the first skips the second,
    ''' and it is written to the standard trace as well as to BExTrace.
    ''' </summary>
    Private Shared Sub DoInitThreaded()
        Try
            Dim lPreload As Boolean = BExTextPool.IsCacheFileAvailable
            SUNIrfc.Init()
            RSR_XLS_RFCrfc.Init()
        Catch ex As Exception
            Trace.WriteLine("CommunicationFactory.DoInitThreaded: " + ex.Message)
            ' The exception is traced and the worker thread ends normally.
            BExTrace.WriteException("$DoInit", ex)
        End Try
    End Sub
#End Region
End Class
