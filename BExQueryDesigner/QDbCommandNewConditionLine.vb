''' <summary>
''' Adds a new line to each selected condition. Every view in the context must hold a QDbCondition,
''' because each model object is cast directly before NewConditionLine is called on it. The result
''' is True on every path, including the logged early return when the context has no view list. Init
''' forces a context change after execution.
''' </summary>
Friend Class QDbCommandNewConditionLine
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("NewConditionLine", QDgConstants.IconId.Nil, "463", "New")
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
    ''' Command015 : Execute NewConditionLine
    ''' </summary>
    ''' <returns>True if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lOk As Boolean = True
        Dim lCondition As QDbCondition
        Dim lViewNode As QDbViewNode

        lCondition = Nothing

        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext")
            Return lOk
        End If

        For Each lViewNode In CurrentCommandContext.Views
            lCondition = CType(lViewNode.ModelObject, QDbCondition)
            lCondition.NewConditionLine()
        Next lViewNode

        Return lOk
    End Function

End Class
