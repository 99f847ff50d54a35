''' <summary>
''' Drop command built on the inherited paste logic. On execution it takes a clone of the command
''' manager's dragboard as the paste clipboard, prepares the paste information and runs the shared
''' paste execution. RelativePosition only stores a value in the inherited pRelativePosition field.
''' </summary>
Friend Class QDbCommandDrop
    Inherits QDbCommandPaste

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("Drop", QDgConstants.IconId.Paste, "", "Drop")
    End Sub

#End Region

#Region "Properties"

    Public Overridable Property RelativePosition() _
     As QDeRelativePositions
        Get
            Return pRelativePosition
        End Get
        Set(ByVal Value As QDeRelativePositions)
            pRelativePosition = Value
        End Set
    End Property 'RelativePosition

#End Region 'Properties

#Region "Methods"

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        pClipboard = CType(CurrentCommandManager.Dragboard.Clone, QDbCommandContext)
        InitPasteInfo()
        Return ExecuteInteral()
    End Function

#End Region 'Methods

End Class 'QDbCommandDrop
