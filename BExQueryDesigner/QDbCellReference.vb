' Models a reference cell: an element derived directly from QDbElement and placed at a grid
' crossing, with no formula or selection logic of its own. Like the other cell kinds, it forwards
' coordinates, table exchange, deletion, display and switching to a QDbCell helper, running the
' base element step first in most paths. Its cell type is computed locally from the coordinates.
' When saved while not hidden, it is written with the mark cell type. Editing is refused, and copy
' and cut are limited when several views are involved.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.Shared.ComDbExchArea
Imports dramevel.bi.et.Communication.RZX0

Friend Class QDbCellReference
    Inherits QDbElement
    Implements IQDCell, IQDPropertyProvider
    ''' <summary>
    ''' Shared template returned by EmptyInstance and used as the property-parent fallback.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbCellReference

#Region " Empty Instance "

    ''' <summary>
    ''' Sets up the template once, with the same defaults as the formula and selection cells but its
    ''' own display text.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbCellReference()
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("241", "New cell reference")
        Empty.SignInversion.Value = False
        Empty.ScalingFactor.Value = ""
        Empty.DecimalPlaces.Value = ""
        Empty.TargetCurrency.Value = QDbValue.Empty
        Empty.ConversionTypeCurrency.Value = QDbValue.Empty
        Empty.FormulaCollision.Value = "3"
        Empty.Hidden.Value = ""
        Empty.Highlight.Value = False
    End Sub

    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Initial state depends only on the cell helper; unlike the formula and selection
            ' cells, the element base is not consulted.
            Return mCell.IsInitial
        End Get
    End Property

    Public Overrides Function ParentComponent() As QDbElement
        Dim lParent As QDbElement

        lParent = MyBase.ParentComponent()

        ' The base supplies a candidate parent component, and the helper's answer for that
        ' candidate is returned.
        Return mCell.ParentComponent(lParent)
    End Function

#End Region ' Empty Instance

#Region "Types: IQDCell"

    Public Property Coordinate1() As IQDStructureMember Implements IQDCell.Coordinate1
        Get
            Return mCell.Coordinate1
        End Get
        Set(ByVal Value As IQDStructureMember)
            mCell.Coordinate1 = Value
        End Set
    End Property

    Public Property Coordinate2() As IQDStructureMember Implements IQDCell.Coordinate2
        Get
            Return mCell.Coordinate2
        End Get
        Set(ByVal Value As IQDStructureMember)
            mCell.Coordinate2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Derives cell type from properties
    ''' </summary>
    Public ReadOnly Property CellType() As QDeCellType Implements IQDCell.CellType
        Get
            ' Example: with Coordinate1 set and Coordinate2 Nothing, the result is External; only
            ' with both coordinates set is it Mark. The helper's own CellType is not used.
            If Coordinate1 Is Nothing OrElse Coordinate2 Is Nothing Then
                Return QDeCellType.External
            End If
            Return QDeCellType.Mark
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the helper's area type, while the setter writes through the base class.
    ''' </summary>
    Public Overrides Property AreaType() As QDeAreaType
        Get
            Return mCell.AreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            MyBase.AreaType = Value
        End Set
    End Property

    ''' <summary>
    ''' Cell helper owned by this element and created in both constructors before Init.
    ''' </summary>
    Private mCell As QDbCell

    Private ReadOnly Property TextDefault() As String
        Get
            Return mCell.TextDefault
        End Get
    End Property

#End Region ' Types: IQDCell

#Region "Section: Constructors/Destructors"

    ''' <summary>
    ''' Sets both element type and sub-type to Cell, unlike the formula and selection cells, which
    ''' set only the sub-type. Saving needs only the cell table.
    ''' </summary>
    Private Sub Init()

        Me.pElementType = QDeElementType.Cell
        Me.pElementSubType = QDeElementType.Cell

        Me.pIconId = QDgConstants.IconId.Cell
        Me.pRequiredTables = QueryTableName.d_RSZ_X_CEL

    End Sub

    Public Sub New()
        MyBase.New()

        mCell = New QDbCell(Me)
        Init()

    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)

        mCell = New QDbCell(Me)
        Init()

    End Sub

    ''' <summary>
    ''' Returns the registered reference cell for the UID, or a new one if the UID is unknown. It
    ''' throws a QDxElementException with that UID when the UID belongs to another element type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbCellReference

        Dim lElement As QDbElement

        lElement = QDgGlobal.Elements(iUid)

        If lElement Is Nothing Then
            Return New QDbCellReference(iUid)
        Else
            If TypeOf lElement Is QDbCellReference Then
                Return CType(lElement, QDbCellReference)
            Else
                Dim lEx As QDxElementException

                lEx = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", lElement.Text.Value, lElement.Uid, lElement.GetType.Name, "QDbCellReference"))
                lEx.Uid = lElement.Uid
                Throw lEx
            End If
        End If

    End Function

#End Region ' Section: Constructors/Destructors

#Region " Section: Table Exchange "

    Protected Overrides Sub FromTable(ByVal isCel As RSZ_X_CEL, _
                                      ByVal iElements As QDcElement) Implements IQDCell.FromTable

        MyBase.FromTable(isCel, iElements)

        ' Base columns load first, then the helper reads the cell-specific ones.
        mCell.FromTable(isCel, iElements)

    End Sub

    Public Overrides Sub RepairFinish()

        MyBase.RepairFinish()

        mCell.RepairFinish()
    End Sub


    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable

        ' The helper writes only when the base accepted the row; otherwise the function falls
        ' through and returns False.
        If MyBase.ToTable(isEltDir, iToTableInfo) Then

            Return mCell.ToTable(isEltDir, iToTableInfo)

        End If

    End Function

    Protected Friend Overloads Overrides Function ToTable(ByVal iSource As QDbElement, _
                                                          ByVal isEltXRef As RSZ_X_ELTXREF, _
                                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean

        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) Then

            ' The same guard applies to cross-reference rows.
            Return mCell.ToTable(iSource, isEltXRef, iToTableInfo)

        End If

    End Function

    Protected Overrides Function ToTable(ByVal isCel As RSZ_X_CEL, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable
        Dim lResult As Boolean

        MyBase.ToTable(isCel, iToTableInfo)

        ' Only the helper's result is returned; the base result is ignored.
        lResult = mCell.ToTable(isCel, iToTableInfo)

        ' When Hidden is empty, CELLTP is overwritten with the mark type converted by
        ' QDgEnum.ToAbap, whatever the helper wrote and whatever CellType reports. Any non-empty
        ' Hidden value keeps the helper's value.
        If Me.Hidden.Value = "" Then
            isCel.CELLTP = QDgEnum.ToAbap(QDeCellType.Mark)
        End If

        Return lResult
    End Function

#End Region ' Section: Table Exchange

#Region "Section: Deletion"

    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                          ByVal cDeleteList As QDcElement)

        ' The helper fills the delete list first; the base adds entries only when the helper
        ' returns False.
        If Not mCell.DeleteListGet(iDeleteInfo, cDeleteList) Then
            MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
        End If

    End Sub

    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                                ByVal cIgnoreList As QDcElement)

        ' Both layers add to the ignore list, base first.
        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

        mCell.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    End Sub

#End Region '"Section: Deletion"

#Region "Types: IQDDisplayable"

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("174", "Reference cell")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Only switched versus plain decides the icon; there is no key-figure variant.
            If WithSwitch(False) Then
                Return QDgConstants.IconId.CellSwitched
            Else
                Return QDgConstants.IconId.Cell
            End If
        End Get
    End Property

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)

        mCell.ToDisplayDetail(cView, iDisplayContext)

    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        ' EditElement, Copy and Cut are decided here, and all other commands go to the helper. The
        ' base check still runs last for every command.
        Select Case iCommand.Name

            Case "EditElement"
                ' Editing a reference cell is always refused.
                ToCommandAllowed(False, cResult)

            Case "Copy"
                ' Copy is allowed when either the command context or this element's own area is a
                ' formula edit or operand area. Outside those areas, it is refused only when more
                ' than one view is involved; otherwise the result is left as it was.
                If iCommandContext.AreaType = QDeAreaType.FormulaEdit OrElse iCommandContext.AreaType = QDeAreaType.FormulaOperands OrElse AreaType = QDeAreaType.FormulaOperands Then
                    ToCommandAllowed(True, cResult) ' up to now allowed for vb script operands, still to be verified for formulas
                ElseIf iCommandContext.ViewsCount > 1 Then  ' no copy of selections within views
                    ToCommandAllowed(False, cResult)
                End If

            Case "Cut"
                ' Cut is refused across several views. With one view, the result passes unchanged
                ' to the base check.
                If iCommandContext.ViewsCount > 1 Then
                    ToCommandAllowed(False, cResult)
                End If
            Case Else
                mCell.CommandAllowed(iCommand, iCommandContext, cResult)

        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)

        ' Menu entries come from the helper before the base.
        mCell.ContextMenu(iCommandContext, cPopupMenu)

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub

    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, _
                                                   Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean

        ' Multi-selection rules come only from the cell helper.
        Return mCell.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)

    End Function

#End Region ' Types: IQDDisplayable

#Region "Types: IQDPropertyProvider"

    ''' <summary>
    ''' Implements the interface directly, since the base element does not provide this member. When
    ''' the helper finds no cell-specific parent, the shared template is returned.
    ''' </summary>
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        Dim lResult As Object

        lResult = mCell.PropertyParent(iProperty)

        If lResult Is Nothing Then
            lResult = Empty
        End If

        Return lResult
    End Function


#End Region ' Types: IQDPropertyProvider

#Region "Section: Debugging/Testing"

    Public Overrides ReadOnly Property _Debug() As String
        Get
            ' Debug text is the base dump followed by the helper's dump.
            Return MyBase._Debug & mCell._Debug
        End Get
    End Property

#End Region ' Section: Debugging/Testing

#Region "Section: Model"

    Protected Overrides Function ModelParent() As QDbElement
        ' The model parent is resolved by the helper with this element as owner.
        Return mCell.ModelParent(Me)
    End Function

#End Region ' Section: Model

#Region "Section: Switching"


    ''' <summary>
    ''' Returns all elements that show different content when switching
    ''' the display filter.
    ''' </summary>
    ''' <returns>List with elements</returns>
    Public Overrides Function GetSwitchDependencies() As QDcElement Implements IQDCell.GetSwitchDependencies

        GetSwitchDependencies = MyBase.GetSwitchDependencies()

    End Function

    Protected Overrides Sub GetSwitchDependencies(ByVal cElements As QDcElement)

        ' Base dependencies first, then the helper's, collected into the same list.
        MyBase.GetSwitchDependencies(cElements)

        mCell.GetSwitchDependencies(cElements)

    End Sub

#End Region ' Section: Switching

End Class
