' Models a formula element that also acts as a cell at the crossing of two structure members. It
' combines inherited formula behaviour with a private QDbCell helper that receives every
' cell-specific call. Most overrides run the formula base first and the helper second: table
' loading and saving, repair, ignore lists, display detail and switch dependencies. Command
' checks, context menus and the delete list go to the helper first. Inverse formulas are grouped
' through the sheet's external-cell area: members of a group are the inverse formulas in that
' area's Using list whose GroupParent is this formula, and their list position is saved with them.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.Shared.ComDbExchArea
Imports dramevel.bi.et.Communication.RZX0

Friend Class QDbCellFormula
    Inherits QDbFormula
    Implements IQDCell, IQDFormulaInverse
    ''' <summary>
    ''' Shared template returned by EmptyInstance. It is also the fallback property parent when the
    ''' cell helper supplies none, so its defaults reach every cell formula that has no
    ''' cell-specific parent.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbCellFormula

#Region " Empty Instance "

    ''' <summary>
    ''' Runs once before the class is first used. It builds the template as a non-inverse formula
    ''' and fills it with the defaults a new cell formula starts from. The display text comes from
    ''' the text pool, with the given English text as fallback.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbCellFormula(False)
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("243", "New cell formula")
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
            ' An element counts as initial only when both the cell part and the formula part are
            ' untouched. The cell check runs first and returns early.
            If Not mCell.IsInitial Then Return False
            If Not MyBase.IsInitial Then Return False

            Return True
        End Get
    End Property

    Public Overrides Function ParentComponent() As QDbElement
        Dim lParent As QDbElement

        ' The base class supplies a candidate parent component, and the helper's answer for that
        ' candidate is what gets returned.
        lParent = MyBase.ParentComponent()

        Return mCell.ParentComponent(lParent)
    End Function

#End Region ' Empty Instance

#Region "Types: IQDCell"

    ''' <summary>
    ''' Coordinates are stored only in the cell helper; this wrapper keeps no copy of its own.
    ''' </summary>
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
            ' Unlike the reference cell, which derives its type from its coordinates, a formula
            ' cell takes the type directly from the helper.
            Return mCell.CellType
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the helper's area type, while the setter writes through the base class, so
    ''' the two sides use different sources.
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
    ''' Cell helper created in both constructors with this element as its owner, before Init runs.
    ''' Nearly every IQDCell, display, deletion and table member delegates to it.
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
    ''' Setup shared by both constructors. It marks the sub-type as Cell, sets the default formula
    ''' icon, and replaces the required-table set with the cell and calculation tables combined as
    ''' bit flags.
    ''' </summary>
    Private Sub Init()

        Me.pElementSubType = QDeElementType.Cell
        Me.pIconId = QDgConstants.IconId.StructureMemberFormula
        Me.pRequiredTables = QueryTableName.d_RSZ_X_CEL Or QueryTableName.d_RSZ_X_CALC

    End Sub

    ''' <summary>
    ''' The inverse flag is passed to the formula base; CreateInverse uses True to build an inverse
    ''' companion.
    ''' </summary>
    Public Sub New(Optional ByVal iIsInverse As Boolean = False)
        MyBase.New(iIsInverse)

        mCell = New QDbCell(Me)
        Init()

    End Sub

    Public Sub New(ByVal iUid As String, Optional ByVal iIsInverse As Boolean = False)
        MyBase.New(iUid, iIsInverse)

        mCell = New QDbCell(Me)
        Init()

    End Sub

    ''' <summary>
    ''' Returns the registered element for the UID when it already is a cell formula, and builds a
    ''' new one when the UID is unknown. If the UID belongs to an element of another type, it throws
    ''' a QDxElementException carrying that UID rather than returning or replacing it.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbCellFormula

        Dim lElement As QDbElement

        lElement = QDgGlobal.Elements(iUid)

        If lElement Is Nothing Then
            Return New QDbCellFormula(iUid)
        Else
            If TypeOf lElement Is QDbCellFormula Then
                Return CType(lElement, QDbCellFormula)
            Else
                Dim lEx As QDxElementException

                lEx = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", lElement.Text.Value, lElement.Uid, lElement.GetType.Name, "QDbCellFormula"))
                lEx.Uid = lElement.Uid
                Throw lEx
            End If
        End If

    End Function

#End Region ' Section: Constructors/Destructors

#Region " Section: Table Exchange "

    ''' <summary>
    ''' Loads the formula part first, then lets the helper read the cell-specific columns from the
    ''' same row.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isCel As RSZ_X_CEL, _
                                      ByVal iElements As QDcElement) Implements IQDCell.FromTable

        MyBase.FromTable(isCel, iElements)

        mCell.FromTable(isCel, iElements)

    End Sub

    ''' <summary>
    ''' After the base load, a non-empty PARENT column links this formula to its group parent. The
    ''' link is made only if that UID is already in the global registry; otherwise it stays unset.
    ''' The cast expects the registered element to be a cell formula.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, _
                                      ByVal iElements As QDcElement)

        MyBase.FromTable(isEltProp, iElements)

        If isEltProp.PARENT <> "" Then
            If QDgGlobal.Elements.Contains(isEltProp.PARENT) Then
                mParentCell = CType(QDgGlobal.Elements(isEltProp.PARENT), QDbCellFormula)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repair runs on the formula part before the cell part.
    ''' </summary>
    Public Overrides Sub RepairFinish()

        MyBase.RepairFinish()

        mCell.RepairFinish()
    End Sub


    ''' <summary>
    ''' The helper writes its part only when the base accepted the row. If the base returns False,
    ''' the function ends without assigning a result and so returns False.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable

        If MyBase.ToTable(isEltDir, iToTableInfo) Then

            Return mCell.ToTable(isEltDir, iToTableInfo)

        End If

    End Function

    ''' <summary>
    ''' Same guard for cross-reference rows: the helper is skipped and False is returned when the
    ''' base rejects the row.
    ''' </summary>
    Protected Friend Overloads Overrides Function ToTable(ByVal iSource As QDbElement, _
                                                          ByVal isEltXRef As RSZ_X_ELTXREF, _
                                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean

        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) Then

            Return mCell.ToTable(iSource, isEltXRef, iToTableInfo)

        End If

    End Function

    Protected Overrides Function ToTable(ByVal isCel As RSZ_X_CEL, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable

        ' The base result is discarded here; only the helper's result decides the return value.
        MyBase.ToTable(isCel, iToTableInfo)

        Return mCell.ToTable(isCel, iToTableInfo)
    End Function

    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' Inverse formulas also record their group position and parent. The position is the
        ' Using-list index plus one, so an index of 2 is stored as "3". PARENT is resolved from
        ' the group parent through QDgGlobal.GetValue with the copy info. Non-inverse formulas
        ' keep whatever the base wrote.
        Dim lResult As Boolean

        lResult = MyBase.ToTable(isEltProp, iToTableInfo)

        If IsInverse Then
            isEltProp.MA_POSIT = (GroupIndexOf(Me) + 1).ToString()
            isEltProp.PARENT = QDgGlobal.GetValue(CType(mParentCell, IQDNamedObject), iToTableInfo)
        End If

        Return lResult
    End Function


#End Region ' Section: Table Exchange

#Region "Section: Deletion"

    ''' <summary>
    ''' The helper gets the first chance to fill the delete list. Only when it reports False does
    ''' the formula base add its own entries.
    ''' </summary>
    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                          ByVal cDeleteList As QDcElement)

        If Not mCell.DeleteListGet(iDeleteInfo, cDeleteList) Then
            MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
        End If

    End Sub

    ''' <summary>
    ''' Both layers add to the ignore list, base first.
    ''' </summary>
    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                                ByVal cIgnoreList As QDcElement)

        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

        mCell.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    End Sub

#End Region '"Section: Deletion"

#Region "Types: IQDDisplayable"

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Key-figure formulas check inverse before switched, so an inverse key-figure formula
            ' always shows the inverse icon even when switched. Other formulas only distinguish
            ' switched from plain.
            If IsKeyfigure Then
                If IsInverse Then
                    Return QDgConstants.IconId.StructureMemberKeyfigFormulaInverse
                ElseIf WithSwitch(False) Then
                    Return QDgConstants.IconId.StructureMemberKeyfigFormulaSwitched
                Else
                    Return QDgConstants.IconId.StructureMemberKeyfigFormula
                End If
            Else
                If WithSwitch(False) Then
                    Return QDgConstants.IconId.StructureMemberFormulaSwitched
                Else
                    Return QDgConstants.IconId.StructureMemberFormula
                End If
            End If
        End Get
    End Property

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the object name is overridden; every other description type falls back to the
            ' formula base.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("175", "Formula cell")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' The base decides the display result. The helper runs afterwards for its cell details,
        ' and its own outcome is not used.
        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)

        mCell.ToDisplayDetail(cView, iDisplayContext)

    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        ' The helper runs before the base on the same ByRef result, so the base sees, and may
        ' further change, whatever the helper set.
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

        ' Multi-selection rules come only from the cell helper; the formula base is not consulted.
        Return mCell.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)

    End Function

#End Region ' Types: IQDDisplayable

#Region "Types: IQDPropertyProvider"

    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        Dim lResult As Object

        ' When the helper finds no cell-specific parent, the shared template becomes the parent,
        ' so the defaults set in the shared constructor apply.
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
            ' Debug text is the base dump followed directly by the helper's dump.
            Return MyBase._Debug & mCell._Debug
        End Get
    End Property

#End Region ' Section: Debugging/Testing

#Region "Section: Model"

    Protected Overrides Function ModelParent() As QDbElement
        Return mCell.ModelParent(Me)
    End Function

#End Region ' Section: Model

#Region "Types: IQDFormulaInverse"

    ''' <summary>
    ''' Reachable only through the interface. It returns a new instance built with the inverse flag
    ''' set.
    ''' </summary>
    Private Function CreateInverse() As IQDFormulaInverse Implements IQDFormulaInverse.CreateInverse

        Return New QDbCellFormula(True)

    End Function

    ''' <summary>
    ''' Collects the cells referenced by this formula's tokens whose resolved InputMode is "U".
    ''' Tokens whose model object is not an IQDCell are skipped.
    ''' </summary>
    Public Function GetInvertableTokens() As QDcElement Implements IQDFormulaInverse.GetInvertableTokens
        Dim lResult As QDcElement
        Dim lToken As QDbFormulaToken
        Dim lModelObject As QDbElement

        lResult = New QDcElement(QDgGlobal.DisplayClassAndMethod)

        For Each lToken In Me.Tokens

            If TypeOf lToken.ModelObject Is IQDCell Then

                lModelObject = CType(lToken.ModelObject, QDbElement)
                If lModelObject.InputMode.ValueResolved = "U" Then
                    lResult.Add(lModelObject, True)
                End If
            End If
        Next

        Return lResult
    End Function

    ''' <summary>
    ''' Scans the sheet's whole external-cell Using list and keeps elements that implement
    ''' IQDFormulaInverse, name this formula as group parent, and are inverse themselves. The list
    ''' is rebuilt on each call and follows the Using-list order.
    ''' </summary>
    Public Function Group() As QDcElement Implements IQDFormulaInverse.Group
        Dim lResult As New QDcElement("QDbCellFormula::Group")
        Dim lElement As QDbElement
        Dim lFormulaInverse As IQDFormulaInverse

        For Each lElement In GetAreaCellExternal().Using

            If TypeOf lElement Is IQDFormulaInverse Then
                lFormulaInverse = CType(lElement, IQDFormulaInverse)

                If lFormulaInverse.GroupParent Is Me Then
                    If lFormulaInverse.IsInverse Then
                        lResult.Add(lElement, False)
                    End If
                End If

            End If

        Next

        Return lResult
    End Function

    Private Function GetAreaCellExternal() As QDbAreaCellExternal
        Dim lSheet As QDbSheet

        ' Precondition: the formula must sit below a sheet, because the result of Parent is cast
        ' and used without a Nothing check.
        lSheet = CType(Parent(QDeElementType.Sheet), QDbSheet)

        Return lSheet.CellsExternal

    End Function

    ''' <summary>
    ''' Only adds the element to the sheet-wide Using list. Group also filters on GroupParent, so
    ''' the member needs that set to appear in its group.
    ''' </summary>
    Public Sub GroupAdd(ByVal iFormulaInverse As IQDFormulaInverse) Implements IQDFormulaInverse.GroupAdd
        GetAreaCellExternal().UsingAdd(CType(iFormulaInverse, QDbElement))

    End Sub

    ''' <summary>
    ''' Reads and writes go to the sheet-wide Using list, so the index counts every element in that
    ''' list, not only this group's members.
    ''' </summary>
    Public Property GroupIndexOf(ByVal iFormulaInverse As IQDFormulaInverse) As Integer Implements IQDFormulaInverse.GroupIndexOf
        Get
            Return GetAreaCellExternal().Using.IndexOf(CType(iFormulaInverse, QDbElement))
        End Get
        Set(ByVal Value As Integer)
            GetAreaCellExternal().Using.IndexOf(CType(iFormulaInverse, QDbElement)) = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the PARENT column on load or through GroupParent, and written back as PARENT
    ''' when an inverse formula is saved.
    ''' </summary>
    Private mParentCell As QDbCellFormula
    Public Property GroupParent() As IQDFormulaInverse Implements IQDFormulaInverse.GroupParent
        Get
            Return mParentCell
        End Get
        Set(ByVal Value As IQDFormulaInverse)
            mParentCell = CType(Value, QDbCellFormula)
        End Set
    End Property

    Public Overrides Property InversionReference() As QDbElement Implements IQDFormulaInverse.InversionReference
        Get
            Return MyBase.InversionReference
        End Get
        Set(ByVal Value As QDbElement)
            ' After the base stores the reference, an inverse formula switches its sub-type to
            ' CellInverse. This setter never switches it back.
            MyBase.InversionReference = Value

            If IsInverse Then
                pElementSubType = QDeElementType.CellInverse
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property IsInverse() As Boolean Implements IQDFormulaInverse.IsInverse
        Get
            Return MyBase.IsInverse
        End Get
    End Property

    Public Overrides Function IsInvertable() As Boolean Implements IQDFormulaInverse.IsInvertable
        Return MyBase.IsInvertable
    End Function

    ''' <summary>
    ''' Private bridge that maps the interface member to the inherited AutoInversionPossible.
    ''' </summary>
    Private Function IQDFormulaInverse_AutoInversionPossible() As Boolean Implements IQDFormulaInverse.AutoInversionPossible
        Return AutoInversionPossible()
    End Function

#End Region ' Types: IQDFormulaInverse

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

        ' Base dependencies are added first, then the helper appends its own to the same list.
        MyBase.GetSwitchDependencies(cElements)

        mCell.GetSwitchDependencies(cElements)

    End Sub

#End Region ' Section: Switching

#Region "Types: IQDSaveable"

    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim lResult As Integer

            ' The save version is the highest of three values: the base version, the helper's
            ' version for this element, and 112 when this element's own InputMode value is "U".
            ' Example: base 105 and helper 108 give 112 with "U" and 108 without it. This check
            ' uses Value, not the ValueResolved used for tokens.
            lResult = MyBase.VersionToSave

            lResult = Math.Max(lResult, mCell.VersionGet(Me))

            If Me.InputMode.Value = "U" Then
                lResult = Math.Max(lResult, 112)
            End If

            Return lResult
        End Get
    End Property

#End Region ' Types: IQDSaveable

End Class
