' Runs the current query on the server and shows the result by opening a URL through
' QDbLateBinding.CallUrl. ExecuteCommand first warns about unsaved edits and, if the user agrees,
' saves through the inherited save command before CallUrl builds and opens the URL. CallUrl acts
' only while a connection exists and appends a shared counter to each URL. DisplayWaitPage builds
' a local waiting page from a resource once per instance and then opens it.
Imports dramevel.bi.et
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl


Friend Class QDbCommandPreview
    Inherits QDbCommandSaveQuery

    ''' <summary>
    ''' Shared by all instances and raised before each URL is built, so successive previews send
    ''' DUMMY=1, DUMMY=2 and so on.
    ''' </summary>
    Private Shared msUrlCounter As Integer

    Protected Overrides Sub Init()
        Init("Preview", QDgConstants.IconId.Preview, "543", "Execute...")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pIsUndoable = False
        Me.pIsChanging = False
        Me.pIsContextDependent = False
        Me.pToolTip = Me.pText
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lExecute As Boolean = True
        Dim lDialogResult As DialogResult

        If Me.CurrentQuery.Changed Then
            Dim lMessage As String
            lMessage = QDgGlobal.TextPool("ZUW", "This command accesses the server version of the query. You should save the query first.") & ControlChars.CrLf
            Dim lMsgbuttons As MessageBoxButtons
            ' A new query is offered only Yes and No, because without saving it has no server
            ' version to show. An existing query is also offered Cancel.
            If Me.CurrentQuery.IsNew Then
                lMessage &= QDgGlobal.TextPool("ZUX", "If you don't save, this command can't continue.")
                lMessage &= " " & QDgGlobal.TextPool("ZUU", "Save query first?")
                lMsgbuttons = MessageBoxButtons.YesNo
            Else
                lMessage &= QDgGlobal.TextPool("ZUV", "If you don't save, your changes are not visible.")
                lMsgbuttons = MessageBoxButtons.YesNoCancel
            End If
            lDialogResult = QDgGlobal.MessageBox(lMessage, QDgGlobal.TextPool("558", "Execute Query"), lMsgbuttons, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            ' Only Yes saves, and the result of that save becomes the return value. No leaves
            ' lExecute True.
            If lDialogResult = Windows.Forms.DialogResult.Yes Then
                lExecute = MyBase.ExecuteCommand()
            End If
        End If

        ' Without edits no dialog ran, so lDialogResult keeps its default None. IsNew is read
        ' after any save, so a new query left unsaved is never opened. An existing query answered
        ' with No still opens its saved server version.
        If lExecute AndAlso Not Me.CurrentQuery.IsNew AndAlso lDialogResult <> Windows.Forms.DialogResult.Cancel Then
            CallUrl()
        End If
        Return lExecute
    End Function


#Region "URL handling"

    Private mWaitPageDirect As String
    Private mWaitPageIndirect As String

    Private Sub DisplayWaitPage()
        ' A Static local in an instance method lives per instance. The resource read, the text
        ' replacement and the choice of scratch file therefore happen only on the first call,
        ' while the page file is rewritten and opened on every call.
        Static lWaitPage As System.IO.StreamReader = Nothing

        If lWaitPage Is Nothing Then
            lWaitPage = QDgGlobal.GetFileFromResources("QDPreLogon.htm")
            Me.mWaitPageDirect = lWaitPage.ReadToEnd
            Me.mWaitPageDirect = Me.mWaitPageDirect.Replace("%REPLACE%", QDgGlobal.TextPool("ZUT", "Please wait until query is displayed..."))

            Me.mWaitPageIndirect = BExFileServices.GetScratchFilename(".html") & ".htm"
        End If

        BExFileServices.StringToFile(Me.mWaitPageIndirect, Me.mWaitPageDirect)
        QDbLateBinding.CallUrl(BExFileServices.ResolveFilenameAsURL(Me.mWaitPageIndirect))
    End Sub

    Private Sub CallUrl()
        If CommunicationFactory.Connected Then
            QDbCommandPreview.msUrlCounter += 1
            Dim lURL As String
            ' Names with this prefix get a fixed portal template URL, with the name and the
            ' counter filled into placeholders 0 and 1. All other names get the standard start URL
            ' plus the variable screen flag and the counter.
            If Me.ApplicationData.QueryName.StartsWith("WPQ_MAP_DEMO") Then
                lURL = String.Format("http://portal-server.example:53000/irj/servlet/prt/portal/prtroot/pcd!3aportal_content!2fdramevel.pct!2fplatform_add_ons!2fdramevel.ip.bi!2fiViews!2fdramevel.ip.bi.bex?TEMPLATE=WP_MAP_TEMPLATE&QUERY={0}&SYSTEM=BRACLNT000&BLOCK_COLUMNS_SIZE=0&BLOCK_ROWS_SIZE=0&VARIABLE_SCREEN=X&LANGUAGE=DE&DUMMY={1}", Me.ApplicationData.QueryName, QDbCommandPreview.msUrlCounter)
            Else
                lURL = BExURLServices.ConstructStartURL(BExObjects.BExObjectType.Query, Me.ApplicationData.QueryName, "VARIABLE_SCREEN=X" & "&DUMMY=" & msUrlCounter)
            End If
            Try
                ' A COMException is only logged as a debug failure, while any other exception
                ' reaches the caller.
                QDbLateBinding.CallUrl(lURL)
            Catch eCom As System.Runtime.InteropServices.COMException
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & eCom.Message)
            End Try
        End If
    End Sub


#End Region


    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        If Me.CurrentQuery Is Nothing Then
            Me.SetVisibility(True, False, iForce)
        Else
            Me.SetVisibility(True, Not Me.CurrentQuery.IsInitial, iForce)
        End If
    End Sub

End Class
