' Implements a status-bar control that shows the latest message with a state icon, and a system
' panel that tracks the main SAP connection, along with the message classes it displays.
' SetStatusBarMessage marshals each message onto the control's thread with Invoke.
' SetStatusBarMessageDirect then stores the message, flattens line breaks, picks an icon from the
' low four state bits and may focus the text panel. Init, called by both constructors, subscribes
' to the shared CommunicationFactory.MainConnectionChanged event; Terminate removes that handler
' and unregisters the bar from BExSBMgr. Double-clicking the text panel reopens the stored message
' in a prompt.
#Region "Imports"
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.BExControls
Imports Syncfusion.Windows.Forms.Tools
#End Region

Namespace BExSB

#Region "BEX StatusBar"
    Partial Public Class BExStatusBar

#Region "Constants"
        ''' <summary>
        ''' Icon names looked up through BExImageServices.SAPIcon by GetIcon, Init and
        ''' SetConnection.
        ''' </summary>
        Public Const cIconNameWait As String = "ICON_TIME"
        Public Const cIconNameOK As String = "ICON_SYSTEM_OKAY"
        Public Const cIconNameCancel As String = "ICON_SYSTEM_CANCEL"
        Public Const cIconNameWarning As String = "ICON_FAILURE"
        Public Const cIconNameHost As String = "ICON_HOST"
        Public Const cIconNameDisconnect As String = "ICON_DISCONNECT"
        Public Const cIconNameSelect As String = "ICON_SELECTION"
        Public Const cIconNameCreate As String = "ICON_CREATE"

#End Region

#Region "Members"
        ''' <summary>
        ''' Read and written only through BExStatusBarType and starts as Main.
        ''' </summary>
        Private mSBType As EnumBEXSBType = EnumBEXSBType.Main 'So far not used!!! To distinguish maybe different Text services 
        ''' <summary>
        ''' This flag and pLogonWithGUI are handed to BExSystemProperties.ShowSystemInformation when
        ''' the system panel is clicked. Only the constructors and SetConnectionProperty change
        ''' them.
        ''' </summary>
        Private pAllowConnectDisconnect As Boolean
        Private pLogonWithGUI As Boolean
        ''' <summary>
        ''' Connection last applied by SetConnection; Nothing while disconnected.
        ''' </summary>
        Private mConnection As BExSAPConnection
        ''' <summary>
        ''' Message last shown; stays Nothing until the first message arrives, which
        ''' pnlText_DoubleClick checks before prompting.
        ''' </summary>
        Private mLastSBMessage As BExSBMsg
#End Region

#Region "Types"
        Public Enum EnumBEXSBType
            Main 'gesetzt bei crea
            Secondary
            Dialog
        End Enum
#End Region

#Region "Properties"
        Public Property BExStatusBarType() As EnumBEXSBType
            Get
                Return mSBType
            End Get
            Set(ByVal Value As EnumBEXSBType)
                mSBType = Value
            End Set
        End Property
#End Region

#Region "New"
        ''' <summary>
        ''' Init runs before the two flags are assigned, but it does not read them, so the order has
        ''' no effect. For example, New(True) gives pAllowConnectDisconnect = True and pLogonWithGUI
        ''' = True through the optional default.
        ''' </summary>
        Public Sub New(ByVal iAllowConnectDisconnect As Boolean, Optional ByVal iLogonWithGui As Boolean = True)
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            Init()
            pAllowConnectDisconnect = iAllowConnectDisconnect
            pLogonWithGUI = iLogonWithGui
        End Sub

        ''' <summary>
        ''' Leaves both connection flags False, so the system panel passes False, False until
        ''' SetConnectionProperty is called.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            'Init Some thing
            Init()
            'Clear
            pAllowConnectDisconnect = False
            pLogonWithGUI = False
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' An omitted second argument defaults to True, unlike the parameterless constructor, which
        ''' sets False.
        ''' </summary>
        Public Sub SetConnectionProperty(ByVal iAllowConnectDisconnect As Boolean, Optional ByVal iLogonWithGui As Boolean = True)
            pAllowConnectDisconnect = iAllowConnectDisconnect
            pLogonWithGUI = iLogonWithGui
        End Sub
#End Region

#Region "pnl_Click"
        ''' <summary>
        ''' Wired to pnlSystem.Click despite its name; it passes the current flag values at the time
        ''' of the click.
        ''' </summary>
        Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlSystem.Click
            BExSystemProperties.ShowSystemInformation(pAllowConnectDisconnect, pLogonWithGUI)
        End Sub

#End Region

#Region "SetStatusBarMessage"
#Region "types & members"
        Public Delegate Sub DelegSetSB(ByVal iBEXSBMsg As BExSBMsg)
        ''' <summary>
        ''' Binds the delegate once, so Invoke can run SetStatusBarMessageDirect on the thread that
        ''' owns the control.
        ''' </summary>
        Private mDelegSetSB As DelegSetSB = AddressOf SetStatusBarMessageDirect
#End Region

#Region "public service"
        Friend Sub SetStatusBarMessage(ByVal iBEXSBMsg As BExSBMsg)
            ' Control.Invoke is synchronous: a worker thread calling this waits until the panel
            ' has been updated on the UI thread.
            Invoke(mDelegSetSB, New Object() {iBEXSBMsg})
        End Sub
#End Region

#Region "private"
        Private Sub SetStatusBarMessageDirect(ByVal iBEXSBMsg As BExSBMsg)
            ' Stored before the panel changes so that a double-click always reopens the message
            ' currently displayed.
            mLastSBMessage = iBEXSBMsg
            ' Only CR-LF pairs become "; " so the text fits one line; "A" & vbCrLf & "B" shows as
            ' "A; B", while a lone LF is left in place.
            pnlText.Text = iBEXSBMsg.MsgDisplayText.Replace(vbCrLf, "; ")
            pnlText.Icon() = GetIcon(iBEXSBMsg.fState)
            ' IsSetFocus resolves the message's focus behaviour together with its state.
            If iBEXSBMsg.IsSetFocus() = True Then
                SetFocusOnMsgPanel()
            End If

        End Sub
#End Region

        Public Sub SetFocusOnMsgPanel()
            pnlText.Focus()
        End Sub

        ''' <summary>
        ''' Masks with eTypeMask (&amp;HF) so that extra bits such as eTemporary (&amp;H40) do not
        ''' change the match. For example, eWarning Or eTemporary = &amp;H43, which And &amp;HF
        ''' gives 3 = eWarning. Every matched case returns at once. An unmatched type such as eAbend
        ''' (10) is traced and falls through to the final default icon. Derived controls can
        ''' override the mapping.
        ''' </summary>
        Protected Overridable Function GetIcon(ByVal iState As BExSBMsg.EnumBEXSBState) As Drawing.Icon
            Select Case iState And BExSBMsg.EnumBEXSBState.eTypeMask
                Case BExSBMsg.EnumBEXSBState.eCritical
                    Return BExImageServices.SAPIconBySAPIndex(376)
                Case BExSBMsg.EnumBEXSBState.eDark '_OKAY
                    Return BExImageServices.SAPIcon(cIconNameOK)
                Case BExSBMsg.EnumBEXSBState.eErronous
                    Return BExImageServices.SAPIconBySAPIndex(312) '_QUESTION
                Case BExSBMsg.EnumBEXSBState.eInformation
                    Return BExImageServices.SAPIconBySAPIndex(378) '_INFORMATION
                Case BExSBMsg.EnumBEXSBState.eSuccess
                    Return BExImageServices.SAPIconBySAPIndex(1)
                Case BExSBMsg.EnumBEXSBState.eWarning
                    Return BExImageServices.SAPIconBySAPIndex(377)   'ICON_WARNING
                Case BExSBMsg.EnumBEXSBState.eWait
                    Return BExImageServices.SAPIcon(cIconNameWait)
                Case BExSBMsg.EnumBEXSBState.eCancel
                    Return BExImageServices.SAPIcon(cIconNameCancel)
                Case Else
                    ' Only traces the unknown state; execution continues to the default return
                    ' below.
                    BExTrace.WriteLine("Unknown Message State " & iState.ToString())
            End Select
            Return BExImageServices.SAPIconBySAPIndex(541)
        End Function
#End Region

#Region "init"
        ''' <summary>
        ''' Subscribes before reading CommunicationFactory.SAPConnection, so the panel shows the
        ''' connection at creation time and also reacts to later changes. The disconnect icon is set
        ''' first and is replaced by SetConnection when a connection exists.
        ''' </summary>
        Private Sub Init()
            AddHandler CommunicationFactory.MainConnectionChanged, AddressOf CommunicationFactory_MainConnectionChanged
            pnlSystem.Icon = BExImageServices.SAPIcon(cIconNameDisconnect)
            SetConnection(CommunicationFactory.SAPConnection)
        End Sub

#End Region
#Region "dispose"
        ''' <summary>
        ''' Must use the same handler address as Init for RemoveHandler to detach it. Because the
        ''' event is shared, the handler would otherwise keep this bar referenced.
        ''' </summary>
        Public Sub Terminate()
            RemoveHandler CommunicationFactory.MainConnectionChanged, AddressOf CommunicationFactory_MainConnectionChanged
            BExSBMgr.UnRegisterSB(Me)
        End Sub

#End Region
#Region "Communication"
        ''' <summary>
        ''' Every main-connection change, including a change to Nothing, is passed straight to
        ''' SetConnection.
        ''' </summary>
        Private Sub CommunicationFactory_MainConnectionChanged(ByVal e As BExCommunicationEventArgs)
            SetConnection(e.Connection)
        End Sub

#Region "private"
        ''' <summary>
        ''' Builds a one-line summary, for example "System=ABC/100/EN; User=U1 Host=h1", and returns
        ''' "Nothing!?" when there is no connection.
        ''' </summary>
        Private Function ToolTipText(ByVal iConnection As BExSAPConnection) As String
            If iConnection Is Nothing Then Return "Nothing!?"
            Return "System=" & iConnection.BWSystem & "/" & iConnection.BWClient & "/" & iConnection.BWLanguage & "; User=" & iConnection.BWUser & " Host=" & iConnection.Connection.ApplicationServer
        End Function

        ''' <summary>
        ''' Nothing shows the localized "Disconnected" text, with that literal as fallback, and the
        ''' disconnect icon. Any other connection shows its BWSystem value with the host icon.
        ''' </summary>
        Private Sub SetConnection(ByVal iConnection As BExSAPConnection)
            mConnection = iConnection
            If iConnection Is Nothing Then
                pnlSystem.Text = BExTextPool.BWText("ID_BEXPANEL_DICONNECTED", "Disconnected")
                pnlSystem.Icon = BExImageServices.SAPIcon(cIconNameDisconnect)
            Else
                pnlSystem.Text = iConnection.BWSystem
                pnlSystem.Icon = BExImageServices.SAPIcon(cIconNameHost)
            End If
        End Sub
#End Region

#End Region

#Region "Manage Panels"
#Region "AddPanel"
        ''' <summary>
        ''' Adds the BoarderDesign to Panel and picks up the Properties of Panel[0]
        ''' </summary>
        ''' <param name="iSBStatusBarPanel">Panel</param>
        ''' <remarks>All button Design Lost</remarks>
        Public Sub AddPanel(ByVal iSBStatusBarPanel As StatusBarAdvPanel)
            ' Adding a control already in the collection is only traced at Verbose level; its
            ' position is not changed.
            If Me.Controls.Contains(iSBStatusBarPanel) Then
                BExTrace.WriteLine(TraceLevel.Verbose, "StatusBar Added Twice, Already Present")
            Else
                Me.Controls.Add(iSBStatusBarPanel)
                ' Moves the new panel from the end of Controls, where Add puts it, to index 1,
                ' directly after the control at index 0.
                Me.Controls.SetChildIndex(iSBStatusBarPanel, 1)
            End If
        End Sub

        ''' <summary>
        ''' Adds the BoarderDesign to Panel with default settings.
        ''' </summary>
        ''' <param name="iSBStatusBarPanel">The Panel.</param>
        Public Sub SetDefaultProperties(ByVal iSBStatusBarPanel As StatusBarAdvPanel)
            ' Sets only border, alignment and colour; the panel is not added, so AddPanel has to
            ' be called separately.
            iSBStatusBarPanel.BorderStyle = BorderStyle.FixedSingle
            iSBStatusBarPanel.Alignment = HorizontalAlignment.Left
            iSBStatusBarPanel.HAlign = HorzFlowAlign.Center
            iSBStatusBarPanel.BorderColor = Color.DarkGray
            iSBStatusBarPanel.BorderStyle = BorderStyle.FixedSingle
        End Sub
#End Region

#End Region

#Region "New Prompt"
        ''' <summary>
        ''' Does nothing when there is neither a stored message nor panel text. Text set without a
        ''' message object gets a plain MsgBox; otherwise the full message goes to
        ''' FrmBExPrompt.PromptMessage together with this bar.
        ''' </summary>
        Private Sub pnlText_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlText.DoubleClick
            If mLastSBMessage Is Nothing AndAlso pnlText.Text = String.Empty Then Return
            If mLastSBMessage Is Nothing Then
                MsgBox(pnlText.Text)
            Else
                FrmBExPrompt.PromptMessage(mLastSBMessage, Me)
            End If
        End Sub

        Private Sub pnlText_DoubleClick_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
            If mLastSBMessage Is Nothing AndAlso pnlText.Text = String.Empty Then Return
            If mLastSBMessage Is Nothing Then
                MsgBox(pnlText.Text)
            Else
                ' Maps the masked state type to a MsgBox style; eDark (also eClear, value 6) shows
                ' no box at all.
                Select Case mLastSBMessage.fState And BExSBMsg.EnumBEXSBState.eTypeMask
                    Case BExSBMsg.EnumBEXSBState.eDark
                    Case BExSBMsg.EnumBEXSBState.eCritical, BExSBMsg.EnumBEXSBState.eErronous
                        MsgBox(pnlText.Text, MsgBoxStyle.Critical)
                    Case BExSBMsg.EnumBEXSBState.eCancel, BExSBMsg.EnumBEXSBState.eWarning
                        MsgBox(pnlText.Text, MsgBoxStyle.Exclamation)
                    Case BExSBMsg.EnumBEXSBState.eInformation
                        MsgBox(pnlText.Text, MsgBoxStyle.Information)
                    Case BExSBMsg.EnumBEXSBState.eSuccess
                        MsgBox(pnlText.Text, MsgBoxStyle.Exclamation)
                    Case Else
                        MsgBox(pnlText.Text)
                End Select
            End If
        End Sub
#End Region


    End Class

#End Region

#Region "PromptInfo"
    ''' <summary>
    ''' Carries a prompt's title, text, message class, document link, parameters and MsgBox style in
    ''' Friend fields, so only this assembly reads or sets them.
    ''' </summary>
    Public Class BExSBPromptInfo
        Public Sub New(ByVal iPrompt As String, Optional ByVal iStyle As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal iTitle As String = Nothing)

        End Sub
        Friend fTitle As String
        Friend fMsg As String
        Friend fMsgClass As String
        Friend fDocLink As String
        Friend fParams() As String
        Friend fStyle As MsgBoxStyle
    End Class

#End Region

#Region "Prepare Message Context"

    ''' <summary>
    ''' Pairs a preparation result with an optional prompt. The enum starts at 1, so a new context's
    ''' State of 0 matches none of the named members.
    ''' </summary>
    Friend Class BExSBPrepareContext
        Public State As BExSBPrepareState
        Public Prompt As BExSBPromptInfo

        Public Enum BExSBPrepareState
            Done = 1
            Abort = 2
            Prompt = 3
        End Enum
    End Class

#End Region

#Region "BExSBMsg Superclass"
    ''' <summary>
    ''' Base status-bar message: state, focus behaviour, number, class and raw text, plus
    ''' presentation helpers derived from the state.
    ''' </summary>
    Public Class BExSBMsg

        ''' <summary>
        ''' Default_FocusOnECA lets IsSetFocus decide from the state; the other two members force
        ''' the answer.
        ''' </summary>
        Public Enum EnumBEXSBFocusBehaviour
            Default_FocusOnECA
            NoFocus
            AlwayFocus
        End Enum

        ''' <summary>
        ''' The low nibble (eTypeMask) holds a type code compared as a whole value, not bit by bit,
        ''' and eTemporary sits outside it. Several names share values: eError = eErronous, eOK =
        ''' eSuccess = 1, eClear = eDark = 6. Any Select Case on one of them therefore also matches
        ''' its alias.
        ''' </summary>
        <Flags()> _
        Public Enum EnumBEXSBState
            eSuccess = 1
            eInformation = 2
            eWarning = 3
            eErronous = 4
            eError = eErronous
            eCritical = 5
            eAbend = 10                 'Program abort or similar
            eDark = 6                   'report message / information
            eClear = 6                  'Clear SB-just a internal state. the User see every Text as R
            eWait = 7                   'Working in Background
            eOK = 1
            eCancel = 9                 '=SAPSalveState " Canceled"
            eTypeMask = &HF
            eTemporary = &H40
        End Enum

#Region "Special Members"
        ''' <summary>
        ''' May carry eTemporary in addition to the type code; only GetIcon and
        ''' pnlText_DoubleClick_OLD mask it off before comparing.
        ''' </summary>
        Protected Friend fState As EnumBEXSBState
        Protected Friend fFocusBehaviour As EnumBEXSBFocusBehaviour
        Public MsgNo As String ' central
        Public MsgClass As String ' central
        Protected Friend fRawMsgText As String ' central
#End Region
#Region "general Members"
        Friend fDisplayTime As String
        Friend fBusy As Boolean ' back
        Friend fRaiseTime As DateTime 'central
#End Region

#Region "traget specific text"
        ''' <summary>
        ''' The status bar displays this value; the base class returns the raw text unchanged, and
        ''' subclasses may override it.
        ''' </summary>
        Public Overridable ReadOnly Property MsgDisplayText() As String
            Get
                Return fRawMsgText
            End Get
        End Property

        ''' <summary>
        ''' For example, state eErronous, MsgNo "001" and MsgClass "XY" give "E001(XY)". With both
        ''' fields Nothing, &amp; treats them as empty and yields "E()".
        ''' </summary>
        Public Overridable ReadOnly Property MsgNumberText() As String
            Get
                Return StateChar & MsgNo & "(" & MsgClass & ")"
            End Get
        End Property

#End Region
#Region "presentation"
        Public ReadOnly Property StateChar() As String
            Get
                ' Compares the unmasked state, so eWarning Or eTemporary (&H43) reaches Case Else
                ' and yields "S"; eAbend, eWait and eClear also yield "S".
                Select Case Me.fState
                    Case BExSBMsg.EnumBEXSBState.eDark
                        Return "S"

                    Case BExSBMsg.EnumBEXSBState.eCritical, BExSBMsg.EnumBEXSBState.eErronous
                        Return "E"

                    Case BExSBMsg.EnumBEXSBState.eCancel, BExSBMsg.EnumBEXSBState.eWarning
                        Return "W"

                    Case BExSBMsg.EnumBEXSBState.eInformation
                        Return "I"

                    Case BExSBMsg.EnumBEXSBState.eSuccess
                        Return "S"

                    Case Else
                        Return "S"
                End Select
            End Get
        End Property

        Public ReadOnly Property MsgIconIndex() As Integer
            Get
                ' Also compares the unmasked state; eSuccess shares the information icon, and
                ' unknown values fall back to the question icon.
                Select Case Me.fState
                    Case BExSBMsg.EnumBEXSBState.eDark
                        Return BExIcons.ICON_MESSAGE_QUESTION_SMALL

                    Case BExSBMsg.EnumBEXSBState.eCritical, BExSBMsg.EnumBEXSBState.eErronous
                        Return BExIcons.ICON_MESSAGE_CRITICAL_SMALL

                    Case BExSBMsg.EnumBEXSBState.eCancel, BExSBMsg.EnumBEXSBState.eWarning
                        Return BExIcons.ICON_MESSAGE_WARNING

                    Case BExSBMsg.EnumBEXSBState.eInformation
                        Return BExIcons.ICON_MESSAGE_INFORMATION

                    Case BExSBMsg.EnumBEXSBState.eSuccess
                        Return BExIcons.ICON_MESSAGE_INFORMATION

                    Case Else
                        Return BExIcons.ICON_MESSAGE_QUESTION_SMALL
                End Select
            End Get
        End Property
#End Region

#Region "construction"
        ''' <summary>
        ''' Every constructor routes through Init, so unspecified fields get its Nothing and
        ''' Default_FocusOnECA defaults.
        ''' </summary>
        Public Sub New(ByVal iMsgTyp As EnumBEXSBState, ByVal iMsg As String, ByVal iMsgFocusBehaviour As EnumBEXSBFocusBehaviour)
            Init(iMsgTyp, iMsg, Nothing, Nothing, iMsgFocusBehaviour)
        End Sub

        Public Sub New(ByVal iMsgTyp As EnumBEXSBState, ByVal iMsg As String)
            Init(iMsgTyp, iMsg)
        End Sub

        ''' <summary>
        ''' Protected for subclasses that fill fRawMsgText themselves, as BExSBMsgFileIOError does.
        ''' </summary>
        Protected Sub New(ByVal iMsgTyp As EnumBEXSBState)
            Init(iMsgTyp)
        End Sub


        Public Sub New(ByVal iMsgTyp As EnumBEXSBState, ByVal iMsg As String, ByVal iMsgClass As String, ByVal iMsgNo As String)
            Init(iMsgTyp, iMsg, iMsgClass, iMsgNo)
        End Sub

        ''' <summary>
        ''' Stores the arguments as given; a Nothing message leaves fRawMsgText Nothing.
        ''' </summary>
        Private Sub Init(ByVal iMsgTyp As EnumBEXSBState, Optional ByVal iMsg As String = Nothing, Optional ByVal iMsgClass As String = Nothing, Optional ByVal iMsgNo As String = Nothing, Optional ByVal iMsgFocusBehaviour As EnumBEXSBFocusBehaviour = EnumBEXSBFocusBehaviour.Default_FocusOnECA)
            fFocusBehaviour = iMsgFocusBehaviour
            fState = iMsgTyp

            fRawMsgText = iMsg
            MsgNo = iMsgNo
            MsgClass = iMsgClass
        End Sub
#End Region

#Region "Special Properties"
        ''' <summary>
        ''' With Default_FocusOnECA, only eAbend, eErronous (eError), eCritical and eWarning request
        ''' focus. The state is not masked here, so eWarning Or eTemporary returns False.
        ''' </summary>
        Friend Function IsSetFocus() As Boolean
            Select Case fFocusBehaviour
                Case EnumBEXSBFocusBehaviour.AlwayFocus
                    Return True
                Case EnumBEXSBFocusBehaviour.NoFocus
                    Return False
                Case EnumBEXSBFocusBehaviour.Default_FocusOnECA
                    Select Case fState
                        Case BExSBMsg.EnumBEXSBState.eAbend, BExSBMsg.EnumBEXSBState.eErronous, BExSBMsg.EnumBEXSBState.eCritical, BExSBMsg.EnumBEXSBState.eWarning
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
            ' Reached only when fFocusBehaviour holds a value outside the enum; after the trace it
            ' answers False.
            Trace.Fail("Unknown IsSetFocus Behaviour")
            Return False
        End Function
#End Region
    End Class
#End Region

#Region "BExSBMessage from CRM File open exceptions       "
    ''' <summary>
    ''' Always critical; the message text comes from the file exception instead of a constructor
    ''' argument.
    ''' </summary>
    Public Class BExSBMsgFileIOError
        Inherits BExSBMsg

        Public Sub New(ByVal ifilename As String, ByVal iException As Exception)
            MyBase.New(BExSBMsg.EnumBEXSBState.eCritical)
            SetExceptionText(iException, ifilename)
        End Sub

        Private Sub SetExceptionText(ByVal iEx As System.Exception, ByVal ifn As String)
            ' Compares exact types with Is, so an exception derived from one of these types falls
            ' to the Else branch and shows only its own Message.
            If iEx.GetType Is GetType(System.IO.FileNotFoundException) Then
                ' The fallback templates name &1 and &2; the exception message with " &1 "
                ' appended and the file name are passed after the template.
                fRawMsgText = BExTextPool.BWText("IID_ERRMSG_FILENOTFOUND", "File not found: &2 (&1)", iEx.Message & " &1 ", ifn)
            ElseIf iEx.GetType Is GetType(System.IO.DirectoryNotFoundException) Then
                fRawMsgText = BExTextPool.BWText("IID_ERRMSG_DIRECTORYNOTFOUND", "Directory not found : &2 (&1)", iEx.Message & " &1 ", ifn)
            ElseIf iEx.GetType Is GetType(System.IO.EndOfStreamException) Then
                fRawMsgText = BExTextPool.BWText("IID_ERRMSG_ENDOFSTREAM", "End of Stream: &2 (&1)", iEx.Message & " &1 ", ifn)
            ElseIf iEx.GetType Is GetType(System.UnauthorizedAccessException) Then
                fRawMsgText = BExTextPool.BWText("IID_ERRMSG_UNAUTHORIZEDACCESS", "Unauthorized Access at &2 (&1)", iEx.Message & " &1 ", ifn)
            ElseIf iEx.GetType Is GetType(System.IO.PathTooLongException) Then
                fRawMsgText = BExTextPool.BWText("IID_ERRMSG_PATHTOOLONG", "PathTooLong: &2 (&1)", iEx.Message & " &1 ", ifn)
            Else
                Me.fRawMsgText = iEx.Message
            End If
        End Sub

    End Class
#End Region

End Namespace
