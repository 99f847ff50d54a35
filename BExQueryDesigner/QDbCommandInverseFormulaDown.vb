' Moves the selected formulas of an inverse formula's group one step down. ExecuteCommand takes
' the first view's formula and its GroupParent, then checks that the formula is not last in the
' group. It assigns the list index of the next group member to that formula and to every other
' selected formula, then redisplays the parent and marks it changed. The context-based visibility
' check turns the command off outside the FormulaGroup area, for a first view that is not an
' inverse formula, and when any selected formula is already last.
Imports dramevel.bi.et.common.appl

Class QDbCommandInverseFormulaDown
    Inherits QDbCommandBase

#Region " Init "
    ' Name specified already
    Protected Overrides Sub Init()
        Init("InverseFormulaDown", QDgConstants.IconId.Down, "ZTL", "Inverse formula down")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    End Sub
#End Region

#Region " Constructor "
    ' Constructor for command manager
    ' works like a singleton class; there will be only one instance of the given derived class type
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region

#Region " ExecuteCommand "

    ' resort a formula within a group of conditions

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lListIndex As Integer

        Dim lFormula As QDbFormula
        Dim lViewNode As QDbViewNode
        Dim lElement As QDcElement

        Dim lInverseFormula As IQDFormulaInverse
        Dim lIndex As Integer = -1

        Dim lDoIt As Boolean = False

        ' Without views the command logs a debug failure and returns False.
        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext")
            Exit Function
        End If

        lInverseFormula = Nothing
        lListIndex = -1

        ' get current conditions group
        If CurrentCommandContext.ViewsCount > 0 Then

            ' The first view must hold a QDbFormula that implements IQDFormulaInverse; its
            ' GroupParent owns both the group and the list positions.
            lFormula = CType(CurrentCommandContext.FirstView.ModelObject, QDbFormula)
            lInverseFormula = CType(lFormula, IQDFormulaInverse).GroupParent
            lElement = lInverseFormula.Group
            lIndex = lElement.IndexOf(lFormula)

            ' Only a formula that is not already last can move. Example: in a group of four, index
            ' 3 fails 3 < 3, so nothing moves and the method returns False.
            If lIndex < lInverseFormula.Group.Count - 1 Then

                ' move formula to new NewIndex in collection
                lListIndex = lInverseFormula.GroupIndexOf(CType(lElement.Item(lIndex + 1), IQDFormulaInverse))
                lInverseFormula.GroupIndexOf(CType(lFormula, IQDFormulaInverse)) = lListIndex
                lFormula.FocusOnNextRefresh = QDeAreaType.FormulaGroup
                lDoIt = True

                ' apply to multiselection
                For Each lViewNode In CurrentCommandContext.Views
                    If lViewNode IsNot CurrentCommandContext.FirstView Then
                        lFormula = CType(lViewNode.ModelObject, QDbFormula)
                        lInverseFormula.GroupIndexOf(CType(lFormula, IQDFormulaInverse)) = lListIndex
                        lFormula.FocusOnNextRefresh = QDeAreaType.FormulaGroup

                    End If
                Next

                If lDoIt Then
                    ' The group parent, not the moved formulas, is redisplayed and marked changed.
                    lFormula = CType(lInverseFormula, QDbFormula)
                    lFormula.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                    lFormula.Changed = True
                End If

            End If
        End If

        Return lDoIt
    End Function
#End Region

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The base check runs first, and its outcome is then overridden by the SetVisibility calls
        ' below.
        MyBase.UpdateVisibleState(iCommandContext)
        Dim lIndex As Integer = -1
        Dim lInverseFormula As IQDFormulaInverse
        Dim lElement As QDcElement

        Dim ldoIt As Boolean

        ' With no views, an area other than FormulaGroup or a first view that is not
        ' IQDFormulaInverse, SetVisibility gets False as its second argument.
        If iCommandContext.ViewsCount = 0 OrElse iCommandContext.AreaType <> QDeAreaType.FormulaGroup OrElse Not TypeOf iCommandContext.FirstView.ModelObject Is IQDFormulaInverse Then
            SetVisibility(True, False)
            Exit Sub
        End If

        ldoIt = False
        lElement = Nothing

        If iCommandContext.ViewsCount > 0 Then
            lInverseFormula = CType(iCommandContext.FirstView.ModelObject, IQDFormulaInverse)

            ' Only an inverse formula yields a group to check; otherwise ldoIt stays False.
            If lInverseFormula.IsInverse Then
                lElement = lInverseFormula.GroupParent.Group()
                ldoIt = True
            End If
        End If

        If ldoIt Then
            Dim lViewNode As QDbViewNode

            For Each lViewNode In iCommandContext.Views
                lInverseFormula = CType(lViewNode.ModelObject, IQDFormulaInverse)
                lIndex = lElement.IndexOf(CType(lInverseFormula, QDbElement))

                ' invisible if command is already at last position
                If lElement.Count = lIndex + 1 Then
                    ldoIt = False
                End If
            Next
        End If

        SetVisibility(True, ldoIt)
    End Sub
End Class
