Option Explicit On
Option Strict On

Imports dramevel.bi.et.Communication.RZX0

''' <summary>
''' Class QDbAreaCell - a cell area of a sheet.
''' </summary>
''' <remarks>
''' </remarks>
Friend MustInherit Class QDbAreaCell
    Inherits QDbArea
    Protected pParentSheet As QDbSheet

    Private Sub Init(ByVal iParentSheet As QDbSheet)
        ' this is part of task 95973
        BeginInit()
        ' Each Init subscribes this area once to the add and remove events of the sheet's rows
        ' and columns.
        pParentSheet = iParentSheet
        pIconId = QDgConstants.IconId.Cells

        ' we need to update the tree if rows or columns are added or removed from the controller
        AddHandler iParentSheet.Rows.ElementAdd, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Rows.ElementRemove, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Columns.ElementAdd, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Columns.ElementRemove, AddressOf ElementAddRemoveHandler
        EndInit()

    End Sub

    ''' <summary>
    ''' Construction from factory for a sheet.
    ''' </summary>
    ''' <param name="iParentSheet"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iParentSheet As QDbSheet)
        Init(iParentSheet)
    End Sub

    ''' <summary>
    ''' Construction from table. Derived from special setup.
    ''' </summary>
    ''' <param name="iUid">The UID of the area to be loaded.</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iUid As String)
        MyBase.New(iUid)
        Init(iParentSheet)
    End Sub

    Private Sub ElementAddRemoveHandler(ByVal iSender As Object, ByVal iEventArgs As QDaElementEventArgs)
        ' if the row or column is added or removed from the controller, we need to update the using object
        If TypeOf iEventArgs.Element Is QDbStructure Then
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If
    End Sub

    ''' <summary>
    ''' The parent is the stub. 
    ''' </summary>
    ''' <param name="itEltXRef"></param>
    ''' <param name="iToTableInfo"></param>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Function ToTable( _
        ByVal itEltXRef As RSZ_X_ELTXREFTable, _
        ByVal iToTableInfo As QDbCopyInfo _
        ) As Boolean

        ' The parent is the cell. So don't call the base class.
        Return False
    End Function

    ''' <summary>
    ''' ToTable for row and column definitions.
    ''' </summary>
    ''' <param name="iSource"></param>
    ''' <param name="cPosition"></param>
    ''' <param name="itEltXRef"></param>
    ''' <param name="iToTableInfo"></param>
    ''' <remarks>
    ''' </remarks>
    Protected Friend Overrides Function ToTable( _
        ByVal iSource As QDbElement, _
        ByRef cPosition As Integer, _
        ByVal itEltXRef As Communication.RZX0.RSZ_X_ELTXREFTable, _
        ByVal iToTableInfo As QDbCopyInfo _
        ) As Boolean

        ' The base result is discarded; this overload always reports True.
        Call MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)
        Return True
    End Function

    Public Overrides Function ToDisplay(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As IQDView
        Dim lDisplayContext As _
        New QDbDisplayContext(AreaType)
        Dim cResult As IQDView

        ' iAreaType is ignored; the root view is always a cell root built for this area's own
        ' AreaType.
        cResult = QDbViewCellRoot.Create(lDisplayContext, ViewPoolId(lDisplayContext))
        ToDisplay(cResult, lDisplayContext)
        Return cResult
    End Function

    ''' <summary>
    ''' Creates the "Cells" to be displayed in the area.
    ''' Returns the base cell to hold base properties of the cell area.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Function CreateBaseCell() As QDbViewCell
        Dim lDisplayContext As QDbDisplayContext = New QDbDisplayContext(AreaType)
        Dim lCellBase As QDbViewCell = CType(ToDisplayViewGet(lDisplayContext, "_Base"), QDbViewCell)
        ' Row and column model 0 mark the base cell. ContextMenu relies on both being 0 to
        ' recognise it.
        lCellBase.RowModel = 0
        lCellBase.ColumnModel = 0
        lCellBase.Bold = True
        lCellBase.IconId = IconId
        lCellBase.Text = Text.ValueResolved
        ' the refresh is suppressed here, it is triggered from the area view
        lCellBase.SuppressRefresh = True
        Return (lCellBase)
    End Function

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        MyBase.ContextMenu(iCommandContext, cPopupMenu)

        cPopupMenu = cPopupMenu Or QDePopupMenu.CellNew
        ' the base cell is only present in dropdown, not in free cells
        If TypeOf iCommandContext.FirstView Is QDbViewCell Then
            Dim lCellView As QDbViewCell = CType(iCommandContext.FirstView, QDbViewCell)
            ' the base cell has both modeling column/row NIL(= 0).
            If lCellView.RowModel = 0 AndAlso lCellView.ColumnModel = 0 Then
                ' For the base cell, the whole menu is cleared, including CellNew and the base
                ' entries.
                cPopupMenu = QDePopupMenu.Nil
            End If
        End If
        ' You can only define formula operand(s) in formula operand selectors.
        ' But unfortunately we have a MaxCount of 1 to call formula operand
        ' selectors for all variables of a formula, which forbids further operand
        ' definitions (e.g. formula operand appears twice in the formula).
        If iCommandContext.AreaType = QDeAreaType.FormulaOperands AndAlso Not (TypeOf Me Is QDbAreaCellExternal) Then
            ' In the formula-operand context, only external cell areas keep their menu.
            cPopupMenu = QDePopupMenu.Nil
        End If
    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            ' New selection and new formula are always allowed; the base may still change the
            ' result.
            Case "NewSelection" ' see test 137
                ToCommandAllowed(True, cResult)
            Case "NewFormula"
                ToCommandAllowed(True, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lCallBase As Boolean = True
        Dim cResult As QDeRelativePositions

        ' Cell sources are accepted on and below without asking the base. Every other source
        ' is decided by the base.
        If cPasteInfo.SourceAvailable AndAlso _
            cPasteInfo.SourceIsCell Then
            cResult = QDeRelativePositions.OnAndBelow
            lCallBase = False
        End If

        If lCallBase Then
            cResult = MyBase.PasteAllowed(cPasteInfo)
        End If
        Return (cResult)
    End Function

    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim lCallBase As Boolean = True
        Dim lBaseResult As Boolean
        ' Only a cell source is pasted here, and only at an allowed position.
        If iPasteInfo.SourceAvailable AndAlso iPasteInfo.SourceIsCell AndAlso _
            (PasteAllowed(iPasteInfo) And iRelativePosition) <> 0 Then ' otherwise get out 
            Dim lFormulaComp As IQDCell = CType(iPasteInfo.Source, IQDCell)
            Dim lCell As QDbElement = CType(lFormulaComp, QDbElement)
            If iPasteInfo.IsCut Then ' i.e. don't copy, take this one
                ' Cut moves the original out of its source area and redisplays that area. Copy
                ' works on Copy(QDeMode.Save).
                CType(lCell.ParentArea(iPasteInfo.SourceAreaType), QDbAreaCell).UsingRemove(lCell)
                CType(lCell.ParentArea(iPasteInfo.SourceAreaType), QDbElement).OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
            Else
                lCell = lCell.Copy(QDeMode.Save)
                lFormulaComp = CType(lCell, IQDCell)
            End If
            ' paste information must be corrected for the position of the formula component
            Dim lTargetViewRoot As QDbViewCellRoot = CType(iPasteInfo.TargetView, QDbViewCellRoot)
            ' Coordinate1 takes the row and Coordinate2 the column of the target cell root.
            lFormulaComp.Coordinate1 = lTargetViewRoot.RowSource
            lFormulaComp.Coordinate2 = lTargetViewRoot.ColumnSource
            ' focus has to be set so all new/cut/copied components are focused
            lCell.FocusOnNextRefresh = iPasteInfo.TargetAreaType
            UsingAdd(lCell)
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If
        If lCallBase Then
            ' MyBase.Paste runs after the cell handling in every case.
            lBaseResult = MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        End If
        Return (lBaseResult)
    End Function
End Class
