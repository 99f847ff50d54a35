''' <summary>
''' Abstract base for commands that open or close a view control in the main window. Init makes view
''' commands synchronous, unthreaded, not undoable, not context dependent and selection-free. The
''' five-argument Init overload also records the area type that IsAreaType matches. ExecuteCommand
''' picks open or close from OpenMode and the current checked state, asks the main window to apply
''' it, then resets OpenMode to Toggle. OnCommandChanged closes the view when the command becomes
''' hidden or disabled.
''' </summary>
Friend MustInherit Class QDbCommandViewBase
    Inherits QDbCommandBase

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsAsync = False
        pIsThreaded = False
        pIsUndoable = False
        pIsChanging = False
        pIsContextDependent = False
        pMultiselectType = QDeMultiselect.NoSelectNeeded
    End Sub
    ''' <summary>
    ''' Calls the overridable four-argument Init first, so subclass overrides run, and then stores
    ''' the area. Commands that use the four-argument form keep the default area value.
    ''' </summary>
    Protected Overloads Overridable Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String, ByVal iAreaType As QDeAreaType)
        Init(iName, iIconId, iTextKey, iDefaultText)
        pAreaType = iAreaType
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected pViewControl As System.Windows.Forms.Control
    Public Overridable Property ViewControl() As System.Windows.Forms.Control
        Get
            Return pViewControl
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            pViewControl = Value
        End Set
    End Property


    Protected pAreaType As QDeAreaType
    ''' <summary>
    ''' The default is a plain equality test against the stored area. Subclasses widen it to a group
    ''' of areas.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property IsAreaType(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Return pAreaType = iAreaType
        End Get
    End Property


    ''' <summary>
    ''' Open and Close are one-shot requests, because ExecuteCommand puts the mode back to Toggle
    ''' after each run.
    ''' </summary>
    Protected pOpenMode As QDeViewOpenMode = QDeViewOpenMode.Toggle
    Public Property OpenMode() As QDeViewOpenMode
        Get
            Return pOpenMode
        End Get
        Set(ByVal Value As QDeViewOpenMode)
            pOpenMode = Value
        End Set
    End Property

    Protected Overrides Function ExecuteCommand() As Boolean
        'check this cases:
        'if the comand is checked and is closable 
        'and if the comand is uncheked and is closable

        Dim lOpen As Boolean
        Dim lMainWindow As QDfMain = MainWindow
        Dim lClosable As Boolean

        lClosable = lMainWindow.ViewControlClosable(ViewControl)
        Select Case OpenMode
            Case QDeViewOpenMode.Toggle
                ' Example: checked and closable gives close. Checked but not closable gives open.
                ' Unchecked gives open.
                lOpen = Not (Checked AndAlso lClosable <> False)
            Case QDeViewOpenMode.Open
                lOpen = True
            Case QDeViewOpenMode.Close
                lOpen = False
        End Select
        lMainWindow.DoViewCommand(ViewControl, lOpen)
        ' Resetting here makes a caller's Open or Close apply to this run only, with later runs
        ' toggling again.
        pOpenMode = QDeViewOpenMode.Toggle
    End Function

    Protected Overrides Sub OnCommandChanged(ByVal iE As QDaEventArgs)
        MyBase.OnCommandChanged(iE)
        If MainWindow Is Nothing Then Exit Sub
        If ViewControl Is Nothing Then Exit Sub
        ' A hidden command always closes its view. A disabled one closes it only while commands
        ' are not globally disabled.
        If Not Visible OrElse (Not Enabled AndAlso Not QDbCommandBase.DisableAllCommands) Then
            MainWindow.DoViewCommand(ViewControl, False)
        End If
    End Sub


    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim lText As String = MyBase.Description(iDescriptionType)
            If iDescriptionType = QDeDescriptionType.Tooltip AndAlso Checked Then
                ' The text pool entry replaces &1 with the base tooltip, so only a checked command
                ' gets the visible marker.
                Return QDgGlobal.TextPool("ZXV", "&1 (Visible)", New String() {lText})
            End If
            Return lText
        End Get
    End Property

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' With no query the command is visible but disabled. Otherwise it is enabled unless the
        ' query is still initial.
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
            Return
        End If
        SetVisibility(True, Not CurrentQuery.IsInitial, iForce)
    End Sub
End Class
