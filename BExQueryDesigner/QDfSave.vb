' A modal dialog that collects a description and an upper-case technical name, plus shared helpers
' that check such a name against the server. Save fills the fields, shows the dialog and copies
' the edited values back only when the OK handler has set mOk. The handler sets it only after the
' name passes the server character check and then the existence check. The helpers call the server
' through CommunicationFactory.RZX0, turn an RfcException into a return code and report problems
' through QDbMessageManager. The variants ending in 2 also hand the messages back through a ByRef
' list.
Imports dramevel.bi.et.Communication

Partial Friend Class QDfSave
    Implements IQDControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " IQDControl Members "
    ''' <summary>
    ''' Passes straight through to the form's own cursor so the interface can set it.
    ''' CheckCharacters and CheckName use it to show the wait cursor.
    ''' </summary>
    Public Overloads Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
        End Set
    End Property

    Public Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu

    End Sub

    Public Sub InitImageLists() Implements IQDControl.InitImageLists

    End Sub

    Public Sub InitCommands() Implements IQDControl.InitCommands

    End Sub

    Public Sub InitTexts() Implements IQDControl.InitTexts
        ' Each TextPool call takes a text key and the English fallback shown after it.
        Me.oLabelText.Text = QDgGlobal.TextPool("270", "Description")
        Me.oLabelName.Text = QDgGlobal.TextPool("269", "Technical name")

        Me.oButtonOk.Text = QDgGlobal.TextPool("ZZO", "OK")
        Me.oButtonCancel.Text = QDgGlobal.TextPool("ZZN", "Cancel")
    End Sub

#End Region

    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation
    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return Me.mTechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            Me.mTechnicalNamePresentation = Value
        End Set
    End Property

    Private Property TechnicalName() As String
        Get
            ' Upper-cases on both read and write, so a stored or returned name never carries
            ' lower-case letters, whatever was typed or passed in.
            Return Me.oTextBoxName.Text.ToUpper
        End Get
        Set(ByVal Value As String)
            Me.oTextBoxName.Text = Value.ToUpper
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Runs after the base load, so the labels and buttons get their texts every time the
        ' dialog is loaded.
        Me.InitTexts()
    End Sub

    Private mOk As Boolean

    ''' <summary>
    ''' cText and cName are both input and output. They are overwritten only when the dialog ends
    ''' through a successful OK; Cancel or closing the window returns False and leaves them
    ''' unchanged.
    ''' </summary>
    Public Function Save(ByVal iTitle As String, ByRef cText As String, ByRef cName As String) As Boolean
        Me.Text = iTitle
        Me.oTextBoxText.Text = cText
        Me.TechnicalName = cName
        ' Reset before showing, so a True left over from an earlier use of the same form cannot
        ' make this call report success.
        Me.mOk = False

        ' Upper-cases typed input as well, matching what TechnicalName returns.
        Me.oTextBoxName.CharacterCasing = Windows.Forms.CharacterCasing.Upper
        Dim cReturn As DialogResult = Me.ShowDialog
        ' The DialogResult value is not used; only mOk, set by the OK handler, decides the
        ' outcome.
        If Me.mOk Then
            cText = Me.oTextBoxText.Text
            cName = Me.TechnicalName
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function sCheckCharacters(ByVal iName As String) As Boolean
        ' Starts at 0 so a call that neither throws nor reports a code counts as accepted.
        Dim iReturnCode As Integer = 0

        Dim cRfcException As Global.SAP.Connector.RfcException = Nothing

        ' A name of only spaces takes the Else branch, so the function keeps its default False and
        ' no server call is made.
        If iName.Trim <> "" Then
            Try
                ' The server sets iReturnCode by reference, and 0 means the name was accepted.
                CommunicationFactory.RZX0.rszxComponentNameCheck(iName, iReturnCode)
            Catch ex As Global.SAP.Connector.RfcException
                cRfcException = ex

                ' Turns the exception into a return code so it goes down the same reporting path,
                ' with the exception passed along for detail.
                iReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
            End Try

            ' For example, a return code of 4 gives False and reports that code, while 0 gives
            ' True without any message.
            sCheckCharacters = (iReturnCode = 0)
            If Not sCheckCharacters Then
                QDbMessageManager.GetServerError(iReturnCode, cRfcException, 1, "")
            End If
        Else
            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 22, "R9E", "", "", "", "", False) 'Empty technical names are not allowed.
        End If
    End Function

    Public Shared Function sCheckCharacters2(ByVal iName As String, ByRef eMessageList As QDcMessage) As Boolean
        Dim iReturnCode As Integer = 0

        Dim cRfcException As Global.SAP.Connector.RfcException = Nothing

        If iName.Trim <> "" Then
            Try
                CommunicationFactory.RZX0.rszxComponentNameCheck(iName, iReturnCode)
            Catch ex As Global.SAP.Connector.RfcException
                cRfcException = ex

                iReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
            End Try

            sCheckCharacters2 = (iReturnCode = 0)
            If Not sCheckCharacters2 Then
                ' Writes the server error into the caller's eMessageList instead of showing it
                ' directly.
                QDbMessageManager.GetServerError2(iReturnCode, cRfcException, eMessageList, 1, "")
            End If
        Else
            ' Replaces any list the caller passed in and also shows the message, so the caller
            ' gets the error both ways.
            eMessageList = New QDcMessage(QDgGlobal.DisplayClassAndMethod())
            eMessageList.Add(New QDbMessage(Nothing, QDeAreaType.Nil, QDeMessageType.Error, 22, "", "", "", ""), False) 'Empty technical names are not allowed.
            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 22, "R9E", "", "", "", "", False) 'Empty technical names are not allowed.
        End If
    End Function

    Public Function CheckCharacters(ByVal iName As String) As Boolean
        ' An empty name returns False with no server call and no cursor change. The Default cursor
        ' is restored afterwards, not the one set before.
        If iName <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Lets the wait cursor repaint before the blocking server call.
            QDgGlobal.DoEvents()

            CheckCharacters = QDfSave.sCheckCharacters(iName)

            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Function

    Public Shared Function sCheckName(ByVal iName As String, Optional ByVal iWithMessage As Boolean = True) As Boolean
        Dim iDefinitionUid As String = ""
        Dim iVariantUid As String = ""

        Dim iComponentNotFound As Boolean
        Dim dummy1, dummy3, dummy4 As String
        dummy1 = ""
        dummy3 = ""
        dummy4 = ""

        Dim eMessageList As QDcMessage = Nothing
        Dim eMessage As QDbMessage

        Dim iDifferentTypeExists As Boolean
        Dim iMessage As Boolean

        Dim iReturnCode As Integer

        If iName <> "" Then
            ' Exists name on server ?
            Dim cRfcException As Global.SAP.Connector.RfcException = Nothing

            Try
                ' iVariantUid goes in empty and is also an output. iComponentNotFound tells
                ' whether the name is still free.
                CommunicationFactory.RZX0.rszxComponentExist(iName, iVariantUid, True, False, False, _
                                                                        iDefinitionUid, iVariantUid, iComponentNotFound, _
                                                                        dummy1, dummy3, dummy4, iReturnCode)
            Catch ex As Global.SAP.Connector.RfcException
                cRfcException = ex

                iReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            ' Collects the server result into eMessageList, which the loop below filters.
            QDbMessageManager.GetServerError(iReturnCode, cRfcException, eMessageList, 1, "")

            sCheckName = True

            iDifferentTypeExists = False
            ' Loops over a copy (ToArray) so that removing message R9/23 inside the loop is
            ' allowed. Each remaining message keeps the result True only if it is below Error
            ' severity. For example, one warning leaves True, but a later Error makes it False and
            ' it stays False.
            For Each eMessage In eMessageList.ToArray
                If eMessage.Number = 23 AndAlso eMessage.Class = "R9" Then
                    eMessageList.Remove(eMessage)
                Else
                    iMessage = sCheckName AndAlso eMessage.MessageType < QDeMessageType.Error
                    sCheckName = iMessage
                    iDifferentTypeExists = True
                End If
            Next

            If sCheckName Then

                ' A name not found on the server passes. When iWithMessage is False, an existing
                ' component leaves the result True, so only the server messages decide it.
                If iComponentNotFound Then
                    sCheckName = True
                Else
                    If iWithMessage Then
                        QDgGlobal.MessageBox(QDgGlobal.TextPool("ZVN", "Component '&1' already exists on server, choose an other technical name", iName), QDgGlobal.TextPool("ZVM", "Duplicate technical name"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                        sCheckName = False
                    End If
                End If
            End If

            ' Set for any message that was kept after filtering, so such a list is shown to the
            ' user even when the check passed.
            If iDifferentTypeExists Then
                QDbMessageManager.MessageList = eMessageList
                QDbMessageManager.MainWindow.DisplayErrorsThreadSafe()
            End If
        End If
    End Function

    Public Shared Function sCheckName2(ByVal iName As String, ByRef eErrorList As QDcMessage) As Boolean
        Dim iDefinitionUid As String = ""
        Dim iVariantUid As String = ""

        Dim iComponentNotFound As Boolean
        Dim dummy1, dummy3, dummy4 As String
        dummy1 = ""
        dummy3 = ""
        dummy4 = ""

        Dim eMessage As QDbMessage

        Dim iMessage As Boolean

        Dim iReturnCode As Integer

        If iName <> "" Then
            ' Exists name on server ?
            Dim cRfcException As Global.SAP.Connector.RfcException = Nothing

            Try
                CommunicationFactory.RZX0.rszxComponentExist(iName, iVariantUid, True, False, False, _
                                                                        iDefinitionUid, iVariantUid, iComponentNotFound, _
                                                                        dummy1, dummy3, dummy4, iReturnCode)
            Catch ex As Global.SAP.Connector.RfcException
                cRfcException = ex

                iReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            QDbMessageManager.GetServerError2(iReturnCode, cRfcException, eErrorList, 1, "")

            sCheckName2 = True

            ' With no list returned there is nothing to inspect, and the result stays True.
            If eErrorList IsNot Nothing Then
                For Each eMessage In eErrorList.ToArray
                    If eMessage.Number = 23 AndAlso eMessage.Class = "R9" Then
                        eErrorList.Remove(eMessage)
                    Else
                        iMessage = sCheckName2 AndAlso eMessage.MessageType < QDeMessageType.Error
                        sCheckName2 = iMessage
                    End If
                Next

                If sCheckName2 Then

                    If iComponentNotFound Then
                        sCheckName2 = True
                    Else
                        ' Message 21 carries the name and replaces the message box that sCheckName
                        ' shows.
                        eErrorList.Add(New QDbMessage(Nothing, QDeAreaType.PropertySelector, QDeMessageType.Error, 21, iName, "", "", ""), False)
                        sCheckName2 = False
                    End If
                End If
                ' Shows the list whenever it is non-empty, including a message added just above.
                If eErrorList.Count > 0 Then
                    QDbMessageManager.MessageList = eErrorList
                    QDbMessageManager.MainWindow.DisplayErrorsThreadSafe()
                End If
            End If
        End If
    End Function

    Public Function CheckName(ByVal iName As String, Optional ByVal iWithMessage As Boolean = True) As Boolean
        ' Like CheckCharacters: empty input returns False without a server call, and the cursor
        ' ends as Default.
        If iName <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            QDgGlobal.DoEvents()

            CheckName = sCheckName(iName, iWithMessage)

            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Function

    Private Sub oButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oButtonOk.Click
        ' The existence check runs only after the character check passes, so an invalid name
        ' causes just one server call and one message.
        Dim iOk As Boolean = QDfSave.sCheckCharacters(Me.TechnicalName)
        If iOk Then
            iOk = CheckName(Me.TechnicalName, True)
        End If

        If iOk Then
            mOk = True
            ' The dialog result ends ShowDialog but keeps the text boxes alive for Save to read (Hide
            ' left the windows below disabled under Mono). A failed check leaves the dialog open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

End Class
