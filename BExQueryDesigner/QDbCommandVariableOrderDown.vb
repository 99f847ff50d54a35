' Moves each selected query variable one place later in the query's variable order. The command is
' enabled only while none of the selected variables is already last. ExecuteCommand reads the
' selection from the current command context and processes it in reverse. If anything moved, it
' requests a full redisplay of the variable order and marks the query changed. The context
' overload of UpdateVisibleState disables the command outside the query variable area.
Imports dramevel.bi.et.common.appl

Friend Class QDbCommandVariableOrderDown
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("VariableOrderDown", QDgConstants.IconId.Down, "400", "Variable Order Down")
    End Sub
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lCurrentIndex As Integer = -1
        Dim lQuery As QDbQuery = ApplicationData.Query
        Dim lOrdInfo As QDbVariable
        Dim lDone As Boolean = False

        ' Without views the command logs a debug failure and leaves with the default False result,
        ' changing nothing.
        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Exit Function
        End If
        'reverse the order so that moving down does not overtake the other selected variables
        Dim lNonOrderedList As New QDcVariable(QDgGlobal.DisplayClassAndMethod)
        Dim lView As QDbViewNode
        For Each lView In CurrentCommandContext.Views
            lOrdInfo = DirectCast(lView.ModelObject, QDbVariable)
            ' Inserting each variable at position 0 builds the list in reverse. Example: with A at
            ' index 1 and B at index 2 selected in that order, B moves to 3 first and A then to 2,
            ' so they stay adjacent.
            lNonOrderedList.Insert(0, lOrdInfo, False)
        Next lView
        For Each lOrdInfo In lNonOrderedList
            lCurrentIndex = lQuery.VariableOrder.Using.IndexOf(lOrdInfo)
            ' A variable moves only if it is not last. Example: Count 5 and index 4 gives 5 > 5,
            ' which is false, so it stays.
            If lQuery.VariableOrder.Using.Count() > lCurrentIndex + 1 Then
                ' Assigning through the IndexOf property repositions the variable inside the Using
                ' list.
                lQuery.VariableOrder.Using.IndexOf(lOrdInfo) = lCurrentIndex + 1
                lOrdInfo.FocusOnNextRefresh = QDeAreaType.QueryVariable
                lDone = True
            End If
        Next lOrdInfo
        ' Redisplay and the changed flag happen only when at least one variable actually moved.
        If lDone Then
            lQuery.VariableOrder.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
            lQuery.Changed(False) = True
        End If

    End Function


    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim lEnabled As Boolean
        Dim lCurrentIndex As Integer = -1
        Dim lQuery As QDbQuery = ApplicationData.Query
        Dim lOrdInfo As QDbVariable
        ' The base update runs first, and the SetVisibility calls below then decide the final
        ' enabled state.
        MyBase.UpdateVisibleState(iCommandContext)

        ' Only the first view's model object is type-checked here. The loop below casts every view
        ' to a variable.
        If iCommandContext.Views Is Nothing OrElse iCommandContext.AreaType <> QDeAreaType.QueryVariable OrElse Not TypeOf (iCommandContext.FirstView.ModelObject) Is QDbVariable Then
            SetVisibility(True, False, False)
            Exit Sub
        End If
        lEnabled = True
        Dim lView As QDbViewNode
        For Each lView In iCommandContext.Views
            lOrdInfo = DirectCast(lView.ModelObject, QDbVariable)
            lCurrentIndex = lQuery.VariableOrder.Using.IndexOf(lOrdInfo)
            ' A variable is last when Count equals its index + 1. One such variable disables the
            ' whole command.
            If lQuery.VariableOrder.Using.Count() = lCurrentIndex + 1 Then
                lEnabled = False
            End If
        Next lView
        SetVisibility(True, lEnabled, False)
    End Sub

End Class
