''' <summary>
''' How much the designer's log records; callers compare Log.TraceLevel with Log.Level members.
''' </summary>
Public Enum Level
    Assert
    WARNING
    Information
    Verbose
End Enum

Public Module LogSettings
    Public TraceLevel As Level
End Module
