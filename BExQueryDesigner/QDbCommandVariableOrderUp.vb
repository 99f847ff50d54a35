' Moves each selected query variable one place earlier in the query's variable order. The command
' is enabled only while none of the selected variables is already first. ExecuteCommand walks the
' selection in its given order and moves every variable not at index 0. If anything moved, it
' triggers a full redisplay and marks the query changed. The context overload of
' UpdateVisibleState disables the command outside the query variable area.
Imports dramevel.bi.et.common.appl

Friend Class QDbCommandVariableOrderUp
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("VariableOrderUp", QDgConstants.IconId.Up, "401", "Variable Order Up")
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

        ' Without views the command logs a debug failure and leaves without changing the order.
        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Exit Function
        End If
        Dim lView As QDbViewNode
        ' Unlike moving down, the selection is not reversed here, because stepping up visits
        ' earlier targets first.
        For Each lView In CurrentCommandContext.Views
            lOrdInfo = DirectCast(lView.ModelObject, QDbVariable)
            lCurrentIndex = lQuery.VariableOrder.Using.IndexOf(lOrdInfo)
            ' Index 0 is already first and is skipped. Example: index 3 becomes 2.
            If lCurrentIndex > 0 Then
                lQuery.VariableOrder.Using.IndexOf(lOrdInfo) = lCurrentIndex - 1
                lOrdInfo.FocusOnNextRefresh = QDeAreaType.QueryVariable
                lDone = True
            End If
        Next lView
        ' Only a real move triggers the redisplay and sets the query's changed flag.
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
        MyBase.UpdateVisibleState(iCommandContext)

        ' The command is disabled unless the context is the query variable area and its first view
        ' holds a variable.
        If iCommandContext.Views Is Nothing OrElse iCommandContext.AreaType <> QDeAreaType.QueryVariable OrElse Not TypeOf (iCommandContext.FirstView.ModelObject) Is QDbVariable Then
            SetVisibility(True, False, False)
            Exit Sub
        End If
        lEnabled = True
        Dim lView As QDbViewNode
        For Each lView In iCommandContext.Views
            lOrdInfo = DirectCast(lView.ModelObject, QDbVariable)
            lCurrentIndex = lQuery.VariableOrder.Using.IndexOf(lOrdInfo)
            ' Any selected variable at index 0 disables the command for the whole selection.
            If lCurrentIndex = 0 Then
                lEnabled = False
            End If
        Next lView
        SetVisibility(True, lEnabled, False)
    End Sub

End Class
