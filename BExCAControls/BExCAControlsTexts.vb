''' <summary>
''' Captions and messages of the BExCAControls dialogs.
''' </summary>
Friend NotInheritable Class BExCAControlsTexts

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated; it only holds constants.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Each value is a compile-time constant, so callers take the text exactly as written here.
    ''' </summary>
    Friend Const ApplicationServer As String = "Application Server"
    Friend Const CharacterType As String = "Character Type"
    Friend Const Client As String = "Client"
    Friend Const Connect As String = "Connect"
    Friend Const Database As String = "Database"
    Friend Const DatabaseSystem As String = "Database System"
    Friend Const Datestamp As String = "Datestamp"
    Friend Const DBHost As String = "DB Host"
    Friend Const Disconnect As String = "Disconnect"
    Friend Const FloatingType As String = "Floating Type"
    Friend Const Host As String = "Host"
    Friend Const IntegerType As String = "Integer Type"
    Friend Const IPAddress As String = "IP Address"
    Friend Const Language As String = "Language"
    Friend Const Logon As String = "Logon"
    Friend Const Machine As String = "Machine"
    Friend Const Ok As String = "OK"
    Friend Const OperatingSystem As String = "Operating System"
    Friend Const Protocol As String = "Protocol"
    Friend Const SAPRelease As String = "Release"
    Friend Const SystemID As String = "System ID"
    Friend Const SystemName As String = "System Name"
    Friend Const TimeZone As String = "Time Zone"
    Friend Const UserName As String = "User Name"
    ''' <summary>
    ''' A full sentence ending in a period, unlike the label texts above it.
    ''' </summary>
    Friend Const YouAreNotConnected As String = "You are not connected."
    ''' <summary>
    ''' Carries no closing colon or period.
    ''' </summary>
    Friend Const YourConnectionParametersAreAsFollows As String = "Your connection parameters are as follows"

End Class
