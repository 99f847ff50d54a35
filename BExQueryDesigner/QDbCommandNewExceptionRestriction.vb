''' <summary>
''' Adds a new cell restriction to each selected exception and marks each exception as changed.
''' Every view must hold a QDbException, because each model object is cast directly. The result is
''' True on every path, including the logged early return when the context has no view list. Init
''' forces a context change after execution.
''' </summary>
Friend Class QDbCommandNewExceptionRestriction
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("NewExceptionRestriction", QDgConstants.IconId.Nil, "463", "New restriction")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        MyBase.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Command019 : Execute NewExceptionRestriction
    ''' </summary>
    ''' <returns>True if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lOk As Boolean = True
        Dim lException As QDbException
        Dim lViewNode As QDbViewNode

        lException = Nothing

        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext")
            Return lOk
        End If

        For Each lViewNode In CurrentCommandContext.Views
            lException = CType(lViewNode.ModelObject, QDbException)
            lException.NewCellRestriction()
            lException.Changed = True
        Next lViewNode

        Return lOk
    End Function


End Class
