''' <summary>
''' Quits through ApplicationData.Quit and always reports success. The command is not undoable, does
''' not change the query and forces execution. It is always offered with both flags True, and iForce
''' is ignored.
''' </summary>
Friend Class QDbCommandQuit
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("Quit", QDgConstants.IconId.Abort, "002", "Exit and discard all changes")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pIsUndoable = False
        Me.pIsChanging = False
        Me.pIsForcingExecution = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Me.ApplicationData.Quit()
        Return True
    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Me.SetVisibility(True, True, False)
    End Sub

    ''' <summary>
    ''' When the program was started as a standalone application, the label becomes the pooled Exit
    ''' text for every description type. Otherwise the base description is kept.
    ''' </summary>
    Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim lDescription As String = MyBase.Description(iDescriptionType)
            If Me.ApplicationData.StartedAsApplication Then
                lDescription = QDgGlobal.TextPool("18444", "Exit")
            End If
            Return lDescription
        End Get
    End Property



End Class
