''' <summary>
''' Access levels under the names that some callers use; each stands for a level of QDeAccess, to
''' which AccessAllowed and AccessAchieved are compared.
''' </summary>
Friend Enum QDeAccessAllowed
    DisplayAllowed = QDeAccess.Display
    ChangeAllowed = QDeAccess.Edit
End Enum

Friend Enum QDeAccessType
    READ = QDeAccess.Display
    READWRITE = QDeAccess.Edit
    Change = QDeAccess.Edit
End Enum

Friend Enum QDeAccessMode
    C = QDeAccess.Edit
End Enum

Friend Enum QDeAccessLevel
    modeChange = QDeAccess.Edit
End Enum

Friend Enum QDeAccessRight
    selection = QDeAccess.Edit
End Enum

Friend Enum QDeAccessRights
    ReadAccess = QDeAccess.Display
End Enum
