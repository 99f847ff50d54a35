' Models a selection cell: a selection element at a grid crossing. It has a QDbCell helper for the
' cell part and an extra ConstantSelection flag persisted in the CONSTSEL column of the
' element-property row. Most overrides run the base selection logic first and the helper second,
' while command checks, context menus, the delete list and paste rules go to the helper first. In
' formula operand or formula edit areas the element is always displayed. Property inheritance
' prefers the key figure, then the first selection line of a selection space, then the helper,
' then the shared template.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.Shared.ComDbExchArea
Imports dramevel.bi.et.Communication.RZX0


Friend Class QDbCellSelection
    Inherits QDbSelection
    Implements IQDCell
    ''' <summary>
    ''' Shared template returned by EmptyInstance and used as the last property-parent fallback.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbCellSelection

#Region " Empty Instance "

    ''' <summary>
    ''' Sets up the template once with the common cell defaults, plus ConstantSelection off.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbCellSelection()
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("242", "New cell selection")
        Empty.SignInversion.Value = False
        Empty.ScalingFactor.Value = ""
        Empty.DecimalPlaces.Value = ""
        Empty.TargetCurrency.Value = QDbValue.Empty
        Empty.ConversionTypeCurrency.Value = QDbValue.Empty
        Empty.FormulaCollision.Value = "3"
        Empty.Hidden.Value = ""
        Empty.Highlight.Value = False
        Empty.ConstantSelection.Value = False
    End Sub

    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Initial only when both the cell part and the selection part are untouched; the cell
            ' check returns early.
            If Not mCell.IsInitial Then Return False
            If Not MyBase.IsInitial Then Return False

            Return True
        End Get
    End Property

    Public Overrides Function ParentComponent() As QDbElement
        Dim lParent As QDbElement

        ' The base supplies a candidate parent component, and the helper's answer for that
        ' candidate is returned.
        lParent = MyBase.ParentComponent()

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
            ' The type comes directly from the helper, as for the formula cell.
            Return mCell.CellType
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

    ''' <summary>
    ''' Exposes the flag as a property object; it is loaded from and saved to CONSTSEL through
    ''' AbapValue.
    ''' </summary>
    Public ReadOnly Property ConstantSelection() As QDpBoolean
        Get
            Return mConstantSelection
        End Get
    End Property

    Private ReadOnly Property TextDefault() As String
        Get
            Return mCell.TextDefault
        End Get
    End Property

#End Region ' Types: IQDCell

#Region "Types: Properties"

    ''' <summary>
    ''' Created in both constructors, owned by this element under the name "ConstantSelection".
    ''' </summary>
    Private mConstantSelection As QDpBoolean

#End Region ' Types: Properties

#Region "Section: Constructors/Destructors"

    Private Sub Init()

        ' The sub-type is Cell, and the icon starts as the plain selection icon.
        Me.pElementSubType = QDeElementType.Cell

        Me.pIconId = QDgConstants.IconId.StructureMemberSelection
        ' A selection cell needs the cell table in addition to the base tables.
        Me.pRequiredTables = Me.pRequiredTables Or QueryTableName.d_RSZ_X_CEL

    End Sub

    Public Sub New()
        MyBase.New()

        ' Both the cell helper and the ConstantSelection property exist before Init runs.
        mCell = New QDbCell(Me)
        mConstantSelection = New QDpBoolean(Me, "ConstantSelection")

        Init()

    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)

        mCell = New QDbCell(Me)
        mConstantSelection = New QDpBoolean(Me, "ConstantSelection")

        Init()

    End Sub

    ''' <summary>
    ''' Returns the registered selection cell for the UID, or a new one if the UID is unknown. It
    ''' throws a QDxElementException with that UID when the UID belongs to another element type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbCellSelection

        Dim lElement As QDbElement

        lElement = QDgGlobal.Elements(iUid)

        If lElement Is Nothing Then
            Return New QDbCellSelection(iUid)
        Else
            If TypeOf lElement Is QDbCellSelection Then
                Return CType(lElement, QDbCellSelection)
            Else
                Dim lEx As QDxElementException

                lEx = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", lElement.Text.Value, lElement.Uid, lElement.GetType.Name, "QDbCellSelection"))
                lEx.Uid = lElement.Uid
                Throw lEx
            End If
        End If

    End Function

#End Region ' Section: Constructors/Destructors

#Region " Section: Table Exchange "

    Protected Overrides Sub FromTable(ByVal isCel As RSZ_X_CEL, _
                                      ByVal iElements As QDcElement) Implements IQDCell.FromTable

        ' Base columns load first, then the helper reads the cell-specific ones.
        MyBase.FromTable(isCel, iElements)

        mCell.FromTable(isCel, iElements)

    End Sub

    Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, _
                                      ByVal iElements As QDcElement)

        MyBase.FromTable(isEltProp, iElements)

        ' CONSTSEL is assigned through AbapValue, the same form ToTable writes back.
        mConstantSelection.AbapValue = isEltProp.CONSTSEL

    End Sub

    Public Overrides Sub RepairFinish()

        ' Repair runs on the selection part before the cell part.
        MyBase.RepairFinish()

        mCell.RepairFinish()
    End Sub


    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable

        ' The helper writes only when the base accepted the row; otherwise the function returns
        ' False.
        If MyBase.ToTable(isEltDir, iToTableInfo) Then

            Return mCell.ToTable(isEltDir, iToTableInfo)

        End If

    End Function

    Protected Friend Overloads Overrides Function ToTable(ByVal iSource As QDbElement, _
                                                          ByVal isEltXRef As RSZ_X_ELTXREF, _
                                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' The same guard applies to cross-reference rows.
        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) Then

            Return mCell.ToTable(iSource, isEltXRef, iToTableInfo)

        End If

    End Function

    Protected Overrides Function ToTable(ByVal isCel As RSZ_X_CEL, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable

        ' The base result is discarded; only the helper's result is returned.
        MyBase.ToTable(isCel, iToTableInfo)

        Return mCell.ToTable(isCel, iToTableInfo)
    End Function

    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' The base result becomes the return value, but CONSTSEL is written whether or not the
        ' base accepted the row.
        ToTable = MyBase.ToTable(isEltProp, iToTableInfo)

        isEltProp.CONSTSEL = mConstantSelection.AbapValue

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

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Four icons: key figure or not, crossed with switched or not.
            If IsKeyfigure() Then
                If WithSwitch(False) Then
                    Return QDgConstants.IconId.StructureMemberKeyfigSelectionSwitched
                Else
                    Return QDgConstants.IconId.StructureMemberKeyfigSelection
                End If
            Else
                If WithSwitch(False) Then
                    Return QDgConstants.IconId.StructureMemberSelectionSwitched
                Else
                    Return QDgConstants.IconId.StructureMemberSelection
                End If
            End If
        End Get
    End Property

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("173", "Selection cell")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' In formula operand or formula edit areas the element is always displayed, and neither
        ' the base nor the helper is consulted.
        If iDisplayContext.AreaType = QDeAreaType.FormulaOperands OrElse iDisplayContext.AreaType = QDeAreaType.FormulaEdit Then
            Return QDeToDisplayResult.Display
        End If

        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)

        mCell.ToDisplayDetail(cView, iDisplayContext)

    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        ' The helper runs before the base on the same ByRef result, so the base can further change
        ' what the helper set.
        mCell.CommandAllowed(iCommand, iCommandContext, cResult)

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)

        mCell.ContextMenu(iCommandContext, cPopupMenu)

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub

    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, _
                                                   Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean

        ' Multi-selection rules come only from the cell helper.
        Return mCell.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)

    End Function

    Public Overloads Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim lResult As QDeRelativePositions

        ' Paste positions come only from the helper; the base selection rules are bypassed.
        lResult = mCell.PasteAllowed(cPasteInfo)

        Return lResult

    End Function

#End Region ' Types: IQDDisplayable

#Region "Types: IQDPropertyProvider"

    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        Dim lResult As Object

        ' A key figure, when present, is the parent outright. Otherwise a selection space returns
        ' its first selection line directly, skipping the template fallback. Otherwise the
        ' helper's parent is used, and failing that the template. Example: with no key figure in a
        ' selection space, SelectionLinesSpace(0) is returned even when the helper has a parent.
        lResult = Keyfigure
        If lResult Is Nothing Then

            If IsSelectionSpace Then
                Return SelectionLinesSpace(0)
            End If

            lResult = mCell.PropertyParent(iProperty)
            If lResult Is Nothing Then
                lResult = Empty
            End If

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
