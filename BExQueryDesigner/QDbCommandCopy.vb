''' <summary>Copies one or more instances of <see cref="QDbElement"/> respectively
''' <see cref="QDbFormulaToken"/> to the clipboard.</summary>
Friend Class QDbCommandCopy
    Inherits QDbCommandBase

    ''' <summary>Is this command a Cut command?</summary>
    Protected pIsCut As Boolean

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Copy", QDgConstants.IconId.Copy, "009", "Copy")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsChanging = False
        pIsContextDependent = True
        pMultiselectType = QDeMultiselect.Multiselect
        pIsCut = False ' reset for copy - since copy may execute before cut
        ' Forcing a refresh on context change keeps the enabled state in step with the
        ' clipboard comparison below.
        ContextChangedForce = True
        ' just force update of "Copy" button in QDcToolbarGeneral
    End Sub

    ''' <summary>Cloning constructor.</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>Constructor based on application data object.</summary>
    ''' <param name="iApplicationData">application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>Execution method.</summary>
    ''' <returns>True, if executed successfully.</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim clipContext As QDbCommandContext

        ' The clipboard holds a clone of the current context, tagged with whether Cut or Copy
        ' placed it there.
        clipContext = DirectCast(CurrentCommandContext.Clone(), QDbCommandContext)
        clipContext.IsCut = pIsCut
        CurrentCommandManager.Clipboard = clipContext
        Return True
    End Function

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)

        If MainClipboard IsNot Nothing Then
            ' Disabled only when the same selection is already on the clipboard from the same
            ' kind of command. A different selection, or copying a selection that was cut,
            ' stays allowed.
            If Not iCommandContext.IsEqualTo(MainClipboard) OrElse pIsCut <> MainClipboard.IsCut Then
                CommandAllowed(iCommandContext)
            Else
                Enabled = False
            End If
        Else
            CommandAllowed(iCommandContext)
        End If
    End Sub
End Class
