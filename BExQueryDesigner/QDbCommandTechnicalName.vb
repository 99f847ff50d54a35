''' <summary>
''' Commands that choose how technical names are shown and keep a group of checkable entries in step
''' with that choice. The toggle class moves the stored presentation value to the next one, wrapping
''' after 3, or after 4 when the UID capability is on, while the subclasses each store one fixed
''' value. Every path then calls ChangeCheckState, which checks the entry whose slot index equals
''' the stored value and unchecks the rest. The shared five-slot table is filled by
''' InitCommandRelations from the command collection, and this must happen before any check update
''' runs with a main window present.
''' </summary>
Friend Class QDbCommandTechnicalNameTextKey
    Inherits QDbCommandTechnicalNameToggle

    Protected Overrides Sub Init()
        ' The name passed here is the key InitCommandRelations looks up to place this command in
        ' slot 2.
        MyBase.Init("TechnicalNameTextKey", QDgConstants.IconId.Nil, "123", "Text [Key]")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Protected Overrides Function ExecuteCommand() As Boolean
        ' Sets one fixed value instead of cycling, then refreshes the checks so only this entry
        ' shows as checked.
        ApplicationData.TechnicalNamePresentation = QDeTechnicalNamePresentation.TextKey
        ChangeCheckState()
    End Function
End Class

Friend Class QDbCommandTechnicalNameToggle
    Inherits QDbCommandBase
    ''' <summary>
    ''' Holds one command per presentation value and is shared by every instance. ChangeCheckState
    ''' compares each slot index with the enum value, so a slot must hold the command whose
    ''' presentation value equals that index.
    ''' </summary>
    Private Shared sTechNameCommands(4) As QDbCommandTechnicalNameToggle
    Protected Overrides Sub Init()
        Init("TechnicalNameToggle", QDgConstants.IconId.TechicalNames, "039", "Technical names")
    End Sub
    ''' <summary>
    ''' Subclasses call MyBase.Init with their own names and still pass through here, so these flags
    ''' apply to every command in the family.
    ''' </summary>
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsChanging = False
        pIsUndoable = False
        pIsThreaded = False
        pContextChangedForce = True
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Public Shared Sub InitCommandRelations(ByVal iCommands As QDcCommand)
        ' Slots 1 and 2 are filled out of textual order. Only the slot number matters, because it
        ' is matched against the presentation value.
        sTechNameCommands(0) = DirectCast(iCommands("TechnicalNameText"), QDbCommandTechnicalNameToggle)
        sTechNameCommands(2) = DirectCast(iCommands("TechnicalNameTextKey"), QDbCommandTechnicalNameToggle)
        sTechNameCommands(1) = DirectCast(iCommands("TechnicalNameKeyText"), QDbCommandTechnicalNameToggle)
        sTechNameCommands(3) = DirectCast(iCommands("TechnicalNameKey"), QDbCommandTechnicalNameToggle)
        sTechNameCommands(4) = DirectCast(iCommands("TechnicalNameUID"), QDbCommandTechnicalNameToggle)
    End Sub
    Protected Overrides Function ExecuteCommand() As Boolean
        If QDgCapabilities.IsTechnicalNamePresentationUID() Then
            ' Example: with the capability on, value 4 becomes (4+1) Mod 5 = 0. Without it, value
            ' 3 becomes (3+1) Mod 4 = 0, and a stored 4 becomes 1.
            ApplicationData.TechnicalNamePresentation = CType((ApplicationData.TechnicalNamePresentation + 1) Mod 5, QDeTechnicalNamePresentation)
        Else
            ApplicationData.TechnicalNamePresentation = CType((ApplicationData.TechnicalNamePresentation + 1) Mod 4, QDeTechnicalNamePresentation)
        End If
        ChangeCheckState()
    End Function
    Protected Sub ChangeCheckState()
        ' Without a main window no entries exist to update, so the stored value changes but no
        ' check states change.
        If MainWindow Is Nothing Then Return
        Dim lTnNo As Integer
        If QDgCapabilities.IsTechnicalNamePresentationUID() Then
            ' The UID slot is only touched when the capability is on. Otherwise slot 4 keeps
            ' whatever check state it had.
            For lTnNo = 0 To 4
                sTechNameCommands(lTnNo).Checked = ApplicationData.TechnicalNamePresentation = lTnNo
            Next lTnNo
        Else
            For lTnNo = 0 To 3
                sTechNameCommands(lTnNo).Checked = ApplicationData.TechnicalNamePresentation = lTnNo
            Next lTnNo
        End If
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' Always visible and enabled. Only a forced update re-syncs the checks, so an unforced one
        ' leaves them as they are.
        SetVisibility(True, True, iForce)
        If iForce Then ChangeCheckState()
    End Sub
End Class

Friend Class QDbCommandTechnicalNameUID
    Inherits QDbCommandTechnicalNameToggle

    Protected Overrides Sub Init()
        MyBase.Init("TechnicalNameUID", QDgConstants.IconId.Nil, "439", "UID")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Protected Overrides Function ExecuteCommand() As Boolean
        ApplicationData.TechnicalNamePresentation = QDeTechnicalNamePresentation.UID
        ChangeCheckState()
    End Function
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' The UID entry is shown and enabled only for debug users. For them a forced update also
        ' refreshes the checks.
        SetVisibility(QDgDebug.IsDebugUser, QDgDebug.IsDebugUser(), iForce)
        If iForce Then ChangeCheckState()
    End Sub
End Class
