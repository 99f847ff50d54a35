Imports dramevel.bi.et.Communication

''' <summary>
''' Cell reference
''' </summary>
''' <remarks></remarks>
Friend Class QDbCellReference
    Inherits QDbElement
    Implements IQDCell
    Implements IQDPropertyProvider        '--- Property Parent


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
    Public Shared Shadows ReadOnly Empty As QDbCellReference

    '------------------------------------------------------------------------------
    ' Static
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Constructor (static)
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        ' The reference-cell template is a QDbCellReference carrying the reference text.
        ' EmptyInstance and PropertyParent hand out this object.
        Empty = New QDbCellReference
        '... Initialize Property Values
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("241", "New cell reference") 'New cell reference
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
        ' Returns the shared template itself. Changing it changes the defaults for every reference
        ' cell.
        Return Empty
    End Function

#End Region

#Region "Element"

    '------------------------------------------------------------------------------
    ' Declarations
    '------------------------------------------------------------------------------

    '--- mCell
    Private mCell As QDbCell

    '------------------------------------------------------------------------------
    ' Cell
    '------------------------------------------------------------------------------

    ''' <summary>
    ''' Is Initial
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property IsInitial() As Boolean Implements IQDCell.IsInitial
        Get
            ' Only the cell part decides. Unlike selection and formula cells, the base element's
            ' own initial state is not consulted.
            Return mCell.IsInitial
        End Get
    End Property

    ''' <summary>
    ''' Coordinate 1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Coordinate1() As IQDStructureMember Implements IQDCell.Coordinate1
        Get
            ' Coordinates are stored in mCell; CellType below reads them back through these
            ' properties.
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
            ' Computed here rather than taken from mCell. A reference missing either coordinate is
            ' External, and one with both coordinates is a Mark.
            If Me.Coordinate1 Is Nothing OrElse Me.Coordinate2 Is Nothing Then
                Return QDeCellType.External
            End If
            Return QDeCellType.Mark
        End Get
    End Property

    ''' <summary>
    ''' Area type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AreaType() As QDeAreaType Implements IQDCell.AreaType
        Get
            ' Reading asks mCell, while writing stores on the base element.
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
        ' Unlike selection and formula cells, the element type is set to Cell as well as the
        ' subtype.
        pElementType = QDeElementType.Cell
        pElementSubType = QDeElementType.Cell
        ' Fixed icon: unlike selection and formula cells, there is no keyfigure variant.
        pIconId = QDgConstants.IconId.Cell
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
    Friend Shared Function Create(ByVal iUid As String) As QDbCellReference
        '--- Get Element
        Dim cElement As QDbElement = QDgGlobal.Elements.Item(iUid)
        ' Registry lookup first, so one uid maps to one instance. A new element is built only when
        ' the uid is unknown.
        If cElement Is Nothing Then                 '--- Create new element
            cElement = New QDbCellReference(iUid)
        ElseIf (TypeOf cElement Is QDbCellReference) = False Then
            ' A uid registered under another class throws instead of being replaced. The exception
            ' carries that uid.
            Dim cXcs As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                             cElement.Text.Value _
                                                             , cElement.Uid _
                                                             , cElement.GetType.Name _
                                                             , "QDbCellReference"))
            cXcs.Uid = cElement.Uid
            Throw cXcs
        End If
        '--- Return Element
        Return CType(cElement, QDbCellReference)
    End Function

    ''' <summary>
    ''' From Table
    ''' </summary>
    ''' <param name="isCel"></param>
    ''' <param name="iElements"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub FromTable(ByVal isCel As RZX0.RSZ_X_CEL, ByVal iElements As QDcElement)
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
        ' A failed base write returns before mCell writes anything.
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
        ' The result is mCell's. The base result only decides whether mCell is called at all.
        ToTable = mCell.ToTable(iSource, isEltXRef, iToTableInfo)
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
        ' The base result is not checked here.
        MyBase.ToTable(isCel, iToTableInfo)
        '--- call mCell
        ToTable = mCell.ToTable(isCel, iToTableInfo)
        ' This runs after mCell has filled the row, so it wins. A shown reference cell is always
        ' stored with cell type Mark, even when CellType reports External. Hidden cells keep what
        ' mCell wrote.
        If Me.Hidden.Value = QDeHidden.Show Then
            isCel.CELLTP = QDgEnum.ToAbap(QDeCellType.Mark)
        End If

    End Function

    ''' <summary>
    ''' Get Delete List 
    ''' </summary>
    ''' <param name="iDeleteInfo">delete options</param>
    ''' <param name="cDeleteList">delete list</param>
    ''' <remarks></remarks>
    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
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
        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
        mCell.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    End Sub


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
                    Return QDgGlobal.TextPool("174", "Reference cell") 'Reference cell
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
        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
        Call mCell.ToDisplayDetail(cView, iDisplayContext)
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
        ' Commands handled by name here replace the cell rules for that command. The base check
        ' below still runs for every command.
        Select Case iCommand.Name


            Case "EditElement"
                ' Reference cells are never edited as elements.
                Call ToCommandAllowed(False, cResult)

            Case "Copy"
                ' Copy is allowed only in formula edit or operand areas, or when the cell itself
                ' sits in the operands. Elsewhere nothing is set here and mCell is not asked,
                ' which leaves the decision to the base.
                If iCommandContext.AreaType = QDeAreaType.FormulaEdit _
                        OrElse iCommandContext.AreaType = QDeAreaType.FormulaOperands _
                        OrElse Me.AreaType = QDeAreaType.FormulaOperands Then
                    Call ToCommandAllowed(True, cResult)
                End If


            Case Else
                '--- call mCell
                Call mCell.CommandAllowed(iCommand, iCommandContext, cResult)
        End Select
        '--- call base
        Call MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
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
        Call mCell.ContextMenu(iCommandContext, cPopupMenu)
        '--- call base
        Call MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        ' Multi-select follows the cell rules only.
        Return mCell.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)
    End Function

    ''' <summary>
    ''' Property Parent
    ''' </summary>
    ''' <param name="iProperty">property</param>
    ''' <returns>property parent object</returns>
    ''' <remarks></remarks>
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        ' mCell decides first. The Empty template fills in when mCell has no parent, so default
        ' property settings still apply.
        PropertyParent = mCell.PropertyParent(iProperty)
        If PropertyParent Is Nothing Then
            PropertyParent = Empty        '--- Empty elemet will assign the default localPolicy for Cell propertie for bug 13382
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
            ' Base debug text first, then the cell text, with no separator.
            Return String.Format("{0}{1}", MyBase._Debug, mCell._Debug)
        End Get
    End Property

#End Region

End Class
