''' <summary>
''' Holds the selector's display options and converts the start mode between the enum and the
''' one-letter codes sent to the back end. GetBackEndStartMode and SetFrontEndStartMode are inverses
''' for F, H, O and R. Default becomes an empty string, and any unrecognised code read back becomes
''' Default.
''' </summary>
Friend Class SelDisplaySettings
    Private pFirstNValues As Integer
    Private pOnlyAuthorizedValues As Boolean
    Private pStartMode As SELTStartMode
    ''' <summary>
    ''' Starts at 3 unless set; the setter accepts any integer without checking.
    ''' </summary>
    Private pStartLevel As Integer = 3

    Private pShowTechNames As Boolean
    Public Property FirstNValues() As Integer
        Get
            Return pFirstNValues
        End Get
        Set(ByVal Value As Integer)
            pFirstNValues = Value
        End Set
    End Property
    Public Property OnlyAuthorizedValues() As Boolean
        Get
            Return pOnlyAuthorizedValues
        End Get
        Set(ByVal Value As Boolean)
            pOnlyAuthorizedValues = Value
        End Set
    End Property
    Friend Property StartMode() As SELTStartMode
        Get
            Return pStartMode
        End Get
        Set(ByVal Value As SELTStartMode)
            pStartMode = Value
        End Set
    End Property
    Public Property ShowTechnicalNames() As Boolean
        Get
            Return pShowTechNames
        End Get
        Set(ByVal Value As Boolean)
            pShowTechNames = Value
        End Set
    End Property

    Public Property StartLevel() As Integer
        Get
            Return pStartLevel
        End Get
        Set(ByVal Value As Integer)
            pStartLevel = Value
        End Set
    End Property


    ''' <summary>
    ''' Default and any unlisted enum value both yield an empty string, so they are
    ''' indistinguishable once converted.
    ''' </summary>
    Public Function GetBackEndStartMode() As String
        Select Case StartMode
            Case SELTStartMode.Default
                Return ""
            Case SELTStartMode.Favourites
                Return "F"
            Case SELTStartMode.History
                Return "H"
            Case SELTStartMode.Olap
                Return "O"
            Case SELTStartMode.Restrictions
                Return "R"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Matches the whole string exactly: "H" gives History, while "", "X" or "HX" give Default.
    ''' Round trip example: History becomes "H", and "H" becomes History again.
    ''' </summary>
    Public Sub SetFrontEndStartMode(ByVal iStartMode As String)
        Select Case iStartMode
            Case "F"
                StartMode = SELTStartMode.Favourites
            Case "H"
                StartMode = SELTStartMode.History
            Case "O"
                StartMode = SELTStartMode.Olap
            Case "R"
                StartMode = SELTStartMode.Restrictions
            Case Else
                StartMode = SELTStartMode.Default
        End Select
    End Sub
End Class
