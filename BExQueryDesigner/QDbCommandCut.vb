''' <summary>Copy instances <see cref="QDbElement"/> respectively <see cref="QDbFormulaToken"/>
''' to the clipboard and delete them.</summary>
Friend Class QDbCommandCut
    Inherits QDbCommandCopy

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Cut", QDgConstants.IconId.Cut, "010", "Cut")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' With pIsCut True the clipboard context is marked as cut, and Copy's enable test
        ' treats a cut and a copy of the same selection as different.
        pIsCut = True ' set for cut command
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

    Protected Overrides Function ExecuteCommand() As Boolean

        ' Execution only places the context on the clipboard with IsCut set; no element is
        ' removed in this method.
        Return MyBase.ExecuteCommand()
    End Function

End Class
