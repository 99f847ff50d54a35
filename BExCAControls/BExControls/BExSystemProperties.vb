' Shows the parameters of the current connection held by CommunicationFactory in a modal dialog,
' and can optionally log off or log on from inside it. ShowSystemInformation is the only way to
' build the dialog; the constructor stores two flags, and the Load handler passes one of them to
' Init, which sets the captions and copies the connection values into the text boxes. The
' logon/logoff button clears the boxes or reruns Init, depending on the connection state at the
' moment of the click. CheckCTOAndGuiAttached is a separate shared check that offers to reconnect
' with the GUI attached.
Imports dramevel.bi.et.Communication
Namespace BExControls
Partial Public Class BExSystemProperties

    Private pAllowConnectDisconnect As Boolean
    Private pLogonWithGUI As Boolean

    ''' <summary>
    ''' The constructor is private, so instances come only from ShowSystemInformation. The flags are
    ''' kept in fields because Init and the logon path run later, on Load and on click.
    ''' </summary>
    Private Sub New(Optional ByVal iAllowConnectDisconnect As Boolean = False, Optional ByVal iLogonWithGUI As Boolean = False)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        pAllowConnectDisconnect = iAllowConnectDisconnect
        pLogonWithGUI = iLogonWithGUI

    End Sub

    ''' <summary>
    ''' Runs on Load and again after a successful logon from the button. The text boxes are filled
    ''' only when connected; otherwise they keep their earlier contents, which after a logoff are
    ''' the empty strings from ClearContent.
    ''' </summary>
    Private Sub Init(ByVal iAllowConnectDisconnect As Boolean)
        lblApplicationServer.Text = BExCAControlsTexts.ApplicationServer
        lblCharType.Text = BExCAControlsTexts.CharacterType
        lblClient.Text = BExCAControlsTexts.Client
        lblDatabase.Text = BExCAControlsTexts.Database
        lblDatestamp.Text = BExCAControlsTexts.Datestamp
        lblDBHost.Text = BExCAControlsTexts.DBHost
        lblDBSystem.Text = BExCAControlsTexts.DatabaseSystem
        lblFltType.Text = BExCAControlsTexts.FloatingType
        lblHost.Text = BExCAControlsTexts.Host
        lblIntType.Text = BExCAControlsTexts.IntegerType
        lblIPAddress.Text = BExCAControlsTexts.IPAddress
        lblLanguage.Text = BExCAControlsTexts.Language
        lblMachine.Text = BExCAControlsTexts.Machine
        lblOS.Text = BExCAControlsTexts.OperatingSystem
        lblProtocol.Text = BExCAControlsTexts.Protocol
        lblSAPRelease.Text = BExCAControlsTexts.SAPRelease
        lblSystemID.Text = BExCAControlsTexts.SystemID
        lblSystemName.Text = BExCAControlsTexts.SystemName
        lblTimeZone.Text = BExCAControlsTexts.TimeZone
        lblUserName.Text = BExCAControlsTexts.UserName
        cmdOk.Text = BExCAControlsTexts.Ok

        ' Callers pass the field itself, so this assignment leaves the value unchanged.
        pAllowConnectDisconnect = iAllowConnectDisconnect
        'btbnDisconnect visibility only if allowed
        If iAllowConnectDisconnect Then
            btnDisconnect.Visible = True
            If CommunicationFactory.Connected Then
                btnDisconnect.Text = BExCAControlsTexts.Disconnect
            Else
                btnDisconnect.Text = BExCAControlsTexts.Logon
            End If
        Else
            btnDisconnect.Visible = False
        End If


        ' Several boxes are set to empty strings, and Host and IPAddress both show the same
        ' ApplicationServer value.
        If CommunicationFactory.Connected Then
            txtUserName.Text = CommunicationFactory.SAPConnection.BWUser
            txtLanguage.Text = CommunicationFactory.SAPConnection.BWLanguage
            txtClient.Text = CommunicationFactory.SAPConnection.BWClient
            txtApplicationServer.Text = CommunicationFactory.SAPConnection.BWHost
            txtSystemName.Text = CommunicationFactory.SAPConnection.BWLogSystemName
            txtSystemID.Text = CommunicationFactory.SAPConnection.BWSystem
            txtSAPRelease.Text = CommunicationFactory.SAPConnection.ServerVersion
            txtHost.Text = CommunicationFactory.SAPConnection.Connection.ApplicationServer
            txtDatabase.Text = ""
            txtDBHost.Text = ""
            txtDBSystem.Text = ""
            txtMachine.Text = ""
            txtOS.Text = ""
            txtIPAddress.Text = CommunicationFactory.SAPConnection.Connection.ApplicationServer
            txtDatestamp.Text = ""
            txtTimeZone.Text = ""
            txtProtocol.Text = ""
            txtCharType.Text = CommunicationFactory.SAPConnection.BWCodepageAppl
            txtIntType.Text = ""
            txtFltType.Text = ""
        End If

        ttpSystemInformation.SetToolTip(pcbTechnicalNames, BExCAControlsTexts.YourConnectionParametersAreAsFollows)
        ttpSystemInformation.SetToolTip(btnTechnicalNames, BExCAControlsTexts.YourConnectionParametersAreAsFollows)

        If CommunicationFactory.Connected Then
            ' docuMessages starts as Nothing and is passed to the URL lookup; nothing here reads
            ' it afterwards.
            Dim docuMessages As dramevel.bi.et.Communication.RSR_XLS_RFC.BICS_PROV_T_MESSAGE = Nothing
            hlpSystemInfo.HelpNamespace = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(BExURLServices.BExTopic.SystemProperties, "", docuMessages)
            ' The help source and navigator are set only while connected, so a dialog opened while
            ' disconnected has no help link until a logon reruns Init.
            Me.hlpSystemInfo.SetHelpNavigator(Me, HelpNavigator.Index)
        End If
    End Sub

    ''' <summary>
    ''' Empties every box that Init fills, so no values from the closed connection stay visible
    ''' after a logoff. Captions and button text are left as they are.
    ''' </summary>
    Private Sub ClearContent()
        txtUserName.Text = ""
        txtLanguage.Text = ""
        txtClient.Text = ""
        txtApplicationServer.Text = ""

        txtSystemName.Text = ""
        txtSystemID.Text = ""
        txtSAPRelease.Text = ""
        txtHost.Text = ""
        txtDatabase.Text = ""
        txtDBHost.Text = ""
        txtDBSystem.Text = ""
        txtMachine.Text = ""
        txtOS.Text = ""
        txtIPAddress.Text = ""
        txtDatestamp.Text = ""
        txtTimeZone.Text = ""
        txtProtocol.Text = ""
        txtCharType.Text = ""
        txtIntType.Text = ""
        txtFltType.Text = ""
    End Sub

    ''' <summary>
    ''' Init runs at Load rather than in the constructor, so the captions and values match the
    ''' connection state at the time the dialog is shown.
    ''' </summary>
    Private Sub BExSystemProperties_Load(ByVal iSender As Object, _
                                     ByVal iEventArgs As System.EventArgs) _
                                     Handles MyBase.Load
        Init(pAllowConnectDisconnect)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog opens when connected, or when connect/disconnect is allowed, so the user can log
    ''' on from inside it. Otherwise only a message box appears. The form is disposed explicitly
    ''' because ShowDialog does not dispose it on close.
    ''' </summary>
    Public Shared Sub ShowSystemInformation(Optional ByVal iAllowConnectDisconnect As Boolean = False, Optional ByVal iLogonWithGUI As Boolean = False)
        If CommunicationFactory.Connected Or iAllowConnectDisconnect Then
            Dim form As System.Windows.Forms.Form = New BExSystemProperties(iAllowConnectDisconnect, iLogonWithGUI)
            form.ShowDialog()
            form.Dispose()
        Else
            MsgBox(BExCAControlsTexts.YouAreNotConnected, MsgBoxStyle.OkOnly, BExCAControlsTexts.YourConnectionParametersAreAsFollows)
        End If
    End Sub

    ''' <summary>
    ''' Handles both btnDisconnect and Button1. The connection state is checked at click time, so
    ''' the same button toggles between logoff and logon.
    ''' </summary>
    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click, Button1.Click

        If CommunicationFactory.Connected Then
            CommunicationFactory.LogOff()
            Me.ClearContent()
            btnDisconnect.Text = BExCAControlsTexts.Connect
        Else
            ' If the logon fails, nothing on the form changes and the button keeps its current
            ' label. On success, Init refreshes all values and sets the button text back to
            ' Disconnect.
            CommunicationFactory.LogOn(Me, pLogonWithGUI)
            If CommunicationFactory.Connected Then
                Init(pAllowConnectDisconnect)
            End If
        End If

    End Sub

    Private Sub btnSystemInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim systemInfo As New BExFrmSysInfo
        systemInfo.ShowDialog(Me)
    End Sub

    Private Sub pcbTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbTechnicalNames.Click
        Dim systemInfo As New BExFrmSysInfo
        systemInfo.ShowDialog(Me)
        systemInfo.Dispose()
    End Sub

    Private Sub btnTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTechnicalNames.Click
        ' Reuses the picture box handler; that handler does not read sender or e, so Nothing is
        ' passed for both.
        pcbTechnicalNames_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Returns True unless the transport dialog flag is set while no GUI is attached. In that case
    ''' the user is asked whether to reconnect. Yes logs off and logs on again with the GUI flag
    ''' forced to True, and returns True only if the new connection exists and has the GUI attached.
    ''' No returns False.
    ''' </summary>
    Public Shared Function CheckCTOAndGuiAttached(ByVal iParent As System.Windows.Forms.Form) As Boolean
        ' And is not short-circuiting, so IsGUIAttached is read even when CTODlgActive is False.
        If CommunicationFactory.SAPConnection.CTODlgActive And Not CommunicationFactory.SAPConnection.IsGUIAttached Then
            'command not possible, so inform the user
            Dim ret As MsgBoxResult
            ret = MsgBox(TheStandardTransportSystemIsActive + vbCr + AndYouAreNotConnectedWithAttachedSapgui + vbCr + _
                DoYouWantToReconnectWithSapGuiAttached, MsgBoxStyle.YesNo, BusinessExplorer)
            If (ret = MsgBoxResult.Yes) Then
                'log off and relogon in sapgui-mode
                CommunicationFactory.LogOff()
                CommunicationFactory.LogOn(iParent, True)
                Return CommunicationFactory.Connected AndAlso CommunicationFactory.SAPConnection.IsGUIAttached
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each of these properties calls BExTextPool.BWTextReport on every read, with the same group
    ''' name, its own key and its English wording.
    ''' </summary>
    Private Shared ReadOnly Property TheStandardTransportSystemIsActive() As String
        Get
            Return BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "718", "The Standard Transport System is Active.")
        End Get
    End Property
    Private Shared ReadOnly Property AndYouAreNotConnectedWithAttachedSapgui() As String
        Get
            Return BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "719", "And you are Not Connected with Attached SAP GUI.")
        End Get
    End Property
    Private Shared ReadOnly Property DoYouWantToReconnectWithSapGuiAttached() As String
        Get
            Return BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "720", "Do You Want To Reconnect With SAP GUI attached?")
        End Get
    End Property
    Private Shared ReadOnly Property BusinessExplorer() As String
        Get
            Return BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "687", "Business Explorer")
        End Get
    End Property
End Class
End Namespace
