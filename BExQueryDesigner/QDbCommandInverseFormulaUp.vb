''' --- Begin History ----------------------------------------------------------------------------
''' 29.04.2005 [1147692 2005] new
''' --- End History ------------------------------------------------------------------------------
Friend Class QDbCommandInverseFormulaUp
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("InverseFormulaUp", QDgConstants.IconId.Up, "ZTM", "Inverse formula up")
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

    ''' <summary>
    ''' Command039 : Execute InverseFormulaUp
    ''' </summary>
    ''' <returns>True if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        ' lOk is never set, so the early exit for a context without views returns False; every
        ' other path returns True.
        Dim lOk As Boolean
        Dim lIndex As Integer = -1
        Dim lIndexMovedUp As Integer
        Dim lFormula As QDbFormula
        Dim lParentContainer As IQDFormulaInverse
        Dim lDone As Boolean = False

        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext")
            Return lOk
        End If

        lParentContainer = Nothing
        lIndexMovedUp = -1
        If CurrentCommandContext.ViewsCount > 0 Then
            ' Only the first selected view fixes the parent group and the target position. The
            ' other selected formulas are later written through this same lParentContainer, not
            ' through their own GroupParent.
            lFormula = CType(CurrentCommandContext.FirstView.ModelObject, QDbFormula)
            lParentContainer = CType(lFormula, IQDFormulaInverse).GroupParent
            lIndex = lParentContainer.Group.IndexOf(lFormula)
            ' Index 0 means the formula is already first in its group, so nothing moves and lDone
            ' stays False. Example: in a group [A, B, C] with B selected, lIndex is 1 and B takes
            ' the position value that A holds.
            If lIndex > 0 Then
                ' GroupIndexOf(formula) is the position value inside the parent. The value of the
                ' element just above is read before it is written to the selection.
                lIndexMovedUp = lParentContainer.GroupIndexOf(lParentContainer.Group.Item(lIndex - 1))
                lParentContainer.GroupIndexOf(lFormula) = lIndexMovedUp              ' switch with preceeding element
                lFormula.FocusOnNextRefresh = QDeAreaType.FormulaGroup
                lDone = True
            End If
        End If

        ' Each further selected formula gets the same lIndexMovedUp, which was read once before
        ' any write. The first view is skipped because it was already moved above.
        If lIndex > 0 Then
            For Each lView As QDbViewNode In CurrentCommandContext.Views
                If lView Is CurrentCommandContext.FirstView Then
                    Continue For
                End If

                lFormula = CType(lView.ModelObject, QDbFormula)
                lParentContainer.GroupIndexOf(lFormula) = lIndexMovedUp              ' switch with preceeding element
                lFormula.FocusOnNextRefresh = QDeAreaType.FormulaGroup
            Next lView
        End If

        ' The redisplay and the Changed flag are applied to the parent container, cast to
        ' QDbFormula, so the group is redrawn once rather than once per moved formula.
        If lDone Then
            lFormula = CType(lParentContainer, QDbFormula)
            lFormula.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
            lFormula.Changed = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' Updates the visible state for the InverseFormulaUp command.<br/>
    ''' Visibility and enabled state are dependent on the current context or selection.
    ''' </summary>
    ''' <param name="iForce"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal Optional iForce As Boolean = False)
        ' Without a context the command is shown and enabled; the context overload below narrows
        ' the enabled state.
        MyBase.SetVisibility(True, True, iForce)
    End Sub

    ''' <summary>
    '''  Updates the visibility state for the InverseFormulaUp command.<br/>
    ''' Visibility state is dependent on the current context.
    ''' </summary>
    ''' <param name="iCommandContext"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)

        MyBase.UpdateVisibleState(iCommandContext)

        Dim lFormula As IQDFormulaInverse
        Dim lEnable As Boolean
        Dim lPosition As Integer
        Dim lParentContainer As QDcElement

        lPosition = -1
        ' The command stays visible but disabled unless the selection lies in the formula group
        ' area and its first model implements IQDFormulaInverse.
        If iCommandContext.ViewsCount = 0 OrElse iCommandContext.AreaType <> QDeAreaType.FormulaGroup OrElse _
           Not TypeOf iCommandContext.FirstView.ModelObject Is IQDFormulaInverse Then
            MyBase.SetVisibility(True, False, False)
            Return
        End If

        lEnable = False
        lParentContainer = Nothing
        If iCommandContext.ViewsCount > 0 Then
            lFormula = CType(iCommandContext.FirstView.ModelObject, IQDFormulaInverse)
            ' Enabling needs the first formula to be inverse. Its group parent's group is the list
            ' in which the position of every selected formula is then looked up.
            If lFormula.IsInverse Then
                lParentContainer = lFormula.GroupParent.Group
                lEnable = True
            End If
        End If
        If lEnable Then
            For Each lFormulaView As QDbViewNode In iCommandContext.Views
                lFormula = CType(lFormulaView.ModelObject, IQDFormulaInverse)
                lPosition = lParentContainer.IndexOf(CType(lFormula, QDbElement))
                ' One selected formula at index 0 disables the command for the whole selection,
                ' because nothing lies above it to swap with. Example: selected positions 2 and 0
                ' give disabled.
                If lPosition = 0 Then
                    lEnable = False
                End If
            Next lFormulaView
        End If
        MyBase.SetVisibility(True, lEnable, False)
    End Sub
End Class
