''' <summary>
''' Holds one menu entry: the executer it runs, its visibility, its display text, a level and an
''' enabled flag. Command, Text and Visibility are fixed by the constructor, while Level and Enabled
''' can be changed later. The visibility can be turned into display text either for this item or,
''' through the shared overload, for any BExVisibility value.
''' </summary>
Friend Class BExMenuItem
    Private pCommand As BExThreads.BExExecuter
    Private pEnable As Boolean
    Private pLevel As Integer
    Private pText As String
    Private pVisibility As BExVisibility
    Public ReadOnly Property Command() As BExThreads.BExExecuter
        Get
            Return pCommand
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return pEnable
        End Get
        Set(ByVal Value As Boolean)
            pEnable = Value
        End Set
    End Property

    Public Property Level() As Integer
        Get
            Return pLevel
        End Get
        Set(ByVal Value As Integer)
            pLevel = Value
        End Set
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return pText
        End Get
    End Property

    Public ReadOnly Property Visibility() As BExVisibility
        Get
            Return pVisibility
        End Get
    End Property

    ''' <summary>
    ''' Passes this item's own visibility to the shared overload below, so both forms return the
    ''' same texts.
    ''' </summary>
    Public ReadOnly Property VisibilityToString() As String
        Get
            Return VisibilityToString(Me.Visibility)
        End Get
    End Property

    ''' <summary>
    ''' Maps each of the two enum members to its text in BExAddInTexts; for example, Never (1)
    ''' yields BExAddInTexts.Never.
    ''' </summary>
    Public Shared ReadOnly Property VisibilityToString(ByVal iVisibility As BExVisibility) As String
        Get
            Dim ret As String
            Select Case iVisibility
                Case BExVisibility.Always
                    ret = BExAddInTexts.Always
                Case BExVisibility.Never
                    ret = BExAddInTexts.Never
            End Select
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Level defaults to 0 and Enable to True, so New(cmd, BExVisibility.Always, "x") gives an
    ''' enabled item at level 0.
    ''' </summary>
    Public Sub New(ByVal iCommand As BExThreads.BExExecuter, ByVal iVisibility As BExVisibility, ByVal iText As String, Optional ByVal iLevel As Integer = 0, Optional ByVal iEnable As Boolean = True)
        Me.pCommand = iCommand
        Me.pText = iText
        Me.pVisibility = iVisibility
        Me.pLevel = iLevel
        Me.pEnable = iEnable
    End Sub

    Public Enum BExVisibility
        Always = 0
        Never = 1
    End Enum
End Class
