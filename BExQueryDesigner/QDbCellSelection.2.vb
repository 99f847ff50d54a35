Imports dramevel.bi.et.Communication

''' <summary>
''' Selection
''' </summary>
''' <remarks></remarks>
Friend Class QDbCellSelection
    Inherits QDbSelection
    Implements IQDCell


#Region "Empty"

    '------------------------------------------------------------------------------
    ' Declarations Const
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    ' Declarations Static
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Empty element
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Shadows ReadOnly Empty As QDbCellSelection

    '------------------------------------------------------------------------------
    ' Static
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Constructor (static)
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        ' Runs once, before the class is first used. It builds the shared template that
        ' EmptyInstance returns and PropertyParent falls back to, so these values are the defaults
        ' for selection cells.
        Empty = New QDbCellSelection
        '... Initialize Property Values
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("242", "New cell selection") 'New cell selection
        Empty.SignInversion.Value = False
        Empty.ScalingFactor.Value = ""
        Empty.DecimalPlaces.Value = ""
        Empty.TargetCurrency.Value = QDbValue.Empty
        Empty.ConversionTypeCurrency.Value = QDbValue.Empty
        Empty.FormulaCollision.Value = "3"
        Empty.Hidden.Value = QDeHidden.Show
        Empty.Highlight.Value = False
    End Sub

    '------------------------------------------------------------------------------
    ' Base
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Empty instance
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function EmptyInstance() As QDbElement
        ' Returns the one shared template, not a copy. Changing its properties changes the
        ' defaults for every selection cell.
        Return Empty
    End Function

#End Region

#Region "Element"

    '------------------------------------------------------------------------------
    ' Declarations
    '------------------------------------------------------------------------------

    '--- mCell
    Private mCell As QDbCell
    '--- Cell     
    ''' <summary>
    ''' is initial
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property IsInitial() As Boolean 'IQDCell
        Get
            ' False only when both the cell part and the selection part hold data. If either is
            ' still initial, the whole element counts as initial.
            If Not mCell.IsInitial AndAlso MyBase.IsInitial = False Then Return False
            Return True
        End Get
    End Property

    '------------------------------------------------------------------------------
    ' Cell
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Coordinate 1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Coordinate1() As IQDStructureMember Implements IQDCell.Coordinate1
        Get
            ' Both coordinates are stored in mCell; this element keeps no copy of its own.
            Return mCell.Coordinate1
        End Get
        Set(ByVal Value As IQDStructureMember)
            mCell.Coordinate1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Coordinate 2
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Coordinate2() As IQDStructureMember Implements IQDCell.Coordinate2
        Get
            Return mCell.Coordinate2
        End Get
        Set(ByVal Value As IQDStructureMember)
            mCell.Coordinate2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Cell type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CellType() As QDeCellType Implements IQDCell.CellType
        Get
            Return mCell.CellType
        End Get
    End Property

    ''' <summary>
    ''' Area type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AreaType() As QDeAreaType 'IQDCell
        Get
            ' Reading asks mCell, while writing stores on the base element, so a value set here
            ' comes back only as mCell reports it.
            Return mCell.AreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            MyBase.AreaType = Value
        End Set
    End Property

    ''' <summary>
    ''' Calculated default text
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property TextDefault() As String
        Get
            Return mCell.TextDefault
        End Get
    End Property


    '------------------------------------------------------------------------------
    ' Constructor
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Initialize 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        ' Only the subtype becomes Cell. The element type stays as the base classes set it, so
        ' checks on the element type still see a selection.
        pElementSubType = QDeElementType.Cell
        pIconId = QDgConstants.IconId.StructureMemberSelection
        ' Bit flags combined with Or: both the cell rows and the base-object rows are required for
        ' this element.
        pRequiredTables = IRZX0.QueryTableName.cell Or IRZX0.QueryTableName.base_object
    End Sub

    ''' <summary>
    ''' Constructor (new element)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' mCell is Nothing until this line, so members that delegate to it cannot be used while
        ' the base constructor runs.
        mCell = New QDbCell(Me)
        Init()
    End Sub

    ''' <summary>
    ''' Constructor (existing element)
    ''' </summary>
    ''' <param name="iUid"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        mCell = New QDbCell(Me)
        Init()
    End Sub

    ''' <summary>
    ''' Create (function)
    ''' </summary>
    ''' <param name="iUid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function Create(ByVal iUid As String) As QDbCellSelection
        '--- Get Element
        Dim cElement As QDbElement = QDgGlobal.Elements.Item(iUid)
        ' Looks up the uid in the global element registry first, so repeated calls return the same
        ' instance. A new element is built only when the uid is unknown.
        If cElement Is Nothing Then                 '--- Create new element
            cElement = New QDbCellSelection(iUid)
        ElseIf (TypeOf cElement Is QDbCellSelection) = False Then
            ' A uid already registered under another class is an error, not a replacement. The
            ' exception carries the uid of the clashing element.
            Dim cXcs As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                             cElement.Text.Value _
                                                             , cElement.Uid _
                                                             , cElement.GetType.Name _
                                                             , "QDbCellSelection"))
            cXcs.Uid = cElement.Uid
            Throw cXcs
        End If
        '--- Return Element
        Return CType(cElement, QDbCellSelection)
    End Function

    ''' <summary>
    ''' From Table
    ''' </summary>
    ''' <param name="isCel"></param>
    ''' <param name="iElements"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub FromTable(ByVal isCel As RZX0.RSZ_X_CEL, ByVal iElements As QDcElement)
        ' Base fields are read first, then the cell fields from the same row.
        MyBase.FromTable(isCel, iElements)
        '--- mCell
        mCell.FromTable(isCel, iElements)
    End Sub

    ''' <summary>
    ''' To Table
    ''' </summary>
    ''' <param name="isEltDir">output structure</param>
    ''' <param name="iToTableInfo">element table information</param>
    ''' <returns>True:  OK</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ToTable(ByVal isEltDir As RZX0.RSZ_X_ELTDIR _
                                         , ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' A failed base write returns here, so mCell writes only after the base part has
        ' succeeded. The result is True only if both succeed.
        If MyBase.ToTable(isEltDir, iToTableInfo) = False Then Return False
        '--- call mCell
        Return mCell.ToTable(isEltDir, iToTableInfo)
    End Function

    ''' <summary>
    ''' To Table 
    ''' </summary>
    ''' <param name="iSource">source element</param>
    ''' <param name="isEltXRef">output structure</param>
    ''' <param name="iToTableInfo">element table information</param>
    ''' <returns>True:  OK</returns>
    ''' <remarks></remarks>
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement _
                                                , ByVal isEltXRef As RZX0.RSZ_X_ELTXREF _
                                                , ByVal iToTableInfo As QDbToTableInfo) As Boolean
        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) = False Then Return False
        '--- call mCell
        Return mCell.ToTable(iSource, isEltXRef, iToTableInfo)
    End Function

    ''' <summary>
    ''' To Table (Detail)
    ''' </summary>
    ''' <param name="isCel">output structure</param>
    ''' <param name="iToTableInfo">element table information</param>
    ''' <returns>True:  OK</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ToTable(ByVal isCel As RZX0.RSZ_X_CEL _
                                         , ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' In this overload the base result is not checked; the return value is mCell's alone.
        MyBase.ToTable(isCel, iToTableInfo)
        '--- call mCell
        Return mCell.ToTable(isCel, iToTableInfo)
    End Function

    ''' <summary>
    ''' Get Delete List 
    ''' </summary>
    ''' <param name="iDeleteInfo">delete options</param>
    ''' <param name="cDeleteList">delete list</param>
    ''' <remarks></remarks>
    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        ' When mCell returns True, the selection base rules are not applied.
        If mCell.DeleteListGet(iDeleteInfo, cDeleteList) = True Then Return
        MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
    End Sub

    ''' <summary>
    ''' Get list of references to consider for up-down delete
    ''' </summary>
    ''' <param name="iDeleteInfo"></param>
    ''' <param name="cIgnoreList"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
        ' Both parts add to the ignore list, base first.
        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
        mCell.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    End Sub

    ''' <summary>
    ''' Icon ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Keyfigure selections get their own icon; otherwise the result matches the icon set
            ' in Init.
            If Me.IsKeyfigure = True Then
                Return QDgConstants.IconId.StructureMemberKeyfigSelection
            End If
            Return QDgConstants.IconId.StructureMemberSelection
        End Get
    End Property

  ''' <summary>
  ''' Description
  ''' </summary>
  ''' <param name="iDescriptionType">Description type</param>
  ''' <value></value>
  ''' <returns>Description</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
    Get
      Select Case iDescriptionType
        Case QDeDescriptionType.ObjectName
          Return QDgGlobal.TextPool("173", "Selection cell")    'Selection cell
        Case Else
          Return MyBase.Description(iDescriptionType)
      End Select
    End Get
  End Property


    ''' <summary>
    ''' To Display (Detail)
    ''' </summary>
    ''' <param name="cView">view object</param>
    ''' <param name="iDisplayContext">display context</param>
    ''' <returns>display result</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Inside formula operands the element is shown without any selection or cell detail.
        ' Elsewhere the base decides the result, and mCell's detail also runs but its result is
        ' discarded.
        If iDisplayContext.AreaType <> QDeAreaType.FormulaOperands Then
            ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
            Call mCell.ToDisplayDetail(cView, iDisplayContext)
        Else
            Return QDeToDisplayResult.Display
        End If
    End Function


    ''' <summary>
    ''' Command Allowed
    ''' </summary>
    ''' <param name="iCommand"></param>
    ''' <param name="iCommandContext"></param>
    ''' <param name="cResult"></param>
    ''' <remarks></remarks>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext _
                                        , ByRef cResult As QDeCommandAllowed)
        '--- call mCell
        mCell.CommandAllowed(iCommand, iCommandContext, cResult)
        '--- call base
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' Context Menu
    ''' </summary>
    ''' <param name="iCommandContext"></param>
    ''' <param name="cPopupMenu"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext _
                                    , ByRef cPopupMenu As QDePopupMenu)
        '--- call mCell
        mCell.ContextMenu(iCommandContext, cPopupMenu)
        '--- call base
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Multi-select is decided by the cell rules alone; the selection base is not asked.
    ''' </summary>
    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        Return mCell.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)
    End Function

    ''' <summary>
    ''' Allowed paste positions come from mCell alone.
    ''' </summary>
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        PasteAllowed = mCell.PasteAllowed(cPasteInfo)
    End Function


    ''' <summary>
    ''' Property Parent
    ''' </summary>
    ''' <param name="iProperty">property</param>
    ''' <returns>property parent object</returns>
    ''' <remarks></remarks>
    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        ' Parent precedence: the keyfigure when there is one, then the first selection line for a
        ' selection space, then mCell, and last the Empty template. The result is therefore never
        ' Nothing while Empty is set.
        PropertyParent = Keyfigure
        If PropertyParent IsNot Nothing Then Return PropertyParent
        ' Assumes a selection space has at least one line, because index 0 is taken without a
        ' count check.
        If Me.IsSelectionSpace = True Then Return Me.SelectionLinesSpace(0)
        '--- call mCell
        PropertyParent = mCell.PropertyParent(iProperty)
        If PropertyParent Is Nothing Then
            Return Empty
        End If
    End Function


    ''' <summary>
    ''' Debug
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property _Debug() As String
        Get
            ' Base debug text first, with the cell debug text appended and no separator.
            Return String.Format("{0}{1}", MyBase._Debug, mCell._Debug)
        End Get
    End Property

#End Region

End Class
