Imports dramevel.bi.et.Communication

''' <summary>
''' Formula
''' </summary>
''' <remarks></remarks>
Friend Class QDbCellFormula
    Inherits QDbFormula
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
    Public Shared Shadows ReadOnly Empty As QDbCellFormula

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
        ' for formula cells.
        Empty = New QDbCellFormula
        '... Initialize Property Values
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("243", "New cell formula") 'New cell formula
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
        ' Returns the shared template, not a copy. Edits to it change the defaults for every
        ' formula cell.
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
    ''' Is Initial
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property IsInitial() As Boolean Implements IQDCell.IsInitial
        Get
            ' False only when both the cell part and the formula part hold data. Either one still
            ' initial makes the whole element initial.
            If Not mCell.IsInitial AndAlso MyBase.IsInitial = False Then Return False
            Return True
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
        ' Only the subtype becomes Cell; the element type stays as the formula base set it.
        pElementSubType = QDeElementType.Cell
        pIconId = QDgConstants.IconId.StructureMemberFormula
        ' Adds the formula table to the cell and base-object tables, so the formula definition is
        ' required along with the cell.
        pRequiredTables = IRZX0.QueryTableName.cell Or IRZX0.QueryTableName.base_object Or IRZX0.QueryTableName.formula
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
    Friend Shared Function Create(ByVal iUid As String) As QDbCellFormula
        '--- Get Element
        Dim cElement As QDbElement = QDgGlobal.Elements.Item(iUid)
        ' Registry lookup first, so one uid maps to one instance. A new element is built only when
        ' the uid is unknown.
        If cElement Is Nothing Then                 '--- Create new element
            cElement = New QDbCellFormula(iUid)
        ElseIf (TypeOf cElement Is QDbCellFormula) = False Then
            ' A uid held by a different class throws rather than being replaced. The exception
            ' carries that uid.
            Dim cXcs As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                             cElement.Text.Value _
                                                             , cElement.Uid _
                                                             , cElement.GetType.Name _
                                                             , "QDbCellFormula"))
            cXcs.Uid = cElement.Uid
            Throw cXcs
        End If
        '--- Return Element
        Return CType(cElement, QDbCellFormula)
    End Function

    ''' <summary>
    ''' From Table
    ''' </summary>
    ''' <param name="isCel"></param>
    ''' <param name="iElements"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub FromTable(ByVal isCel As RZX0.RSZ_X_CEL, ByVal iElements As QDcElement)
        ' The base reads the formula fields first, then the cell fields are read from the same
        ' row.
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
        ' A failed base write returns False before mCell writes anything.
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
        ' The base result is ignored here; only mCell's result is returned.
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
        ' When mCell returns True, the formula base rules are not applied.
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

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Keyfigure formula cells get their own icon; otherwise the result matches the icon
            ' set in Init.
            If Me.IsKeyfigure = True Then
                Return QDgConstants.IconId.StructureMemberKeyfigFormula
            End If
            Return QDgConstants.IconId.StructureMemberFormula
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
          Return QDgGlobal.TextPool("175", "Formula cell")      'Formula cell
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
        ' Unlike selection cells, there is no special case for formula operands. Base detail
        ' always runs, and mCell's result is discarded.
        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
        '--- call mCell
        mCell.ToDisplayDetail(cView, iDisplayContext)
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
        Call mCell.CommandAllowed(iCommand, iCommandContext, cResult)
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
    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        ' Unlike selection cells, there is no keyfigure step here. mCell decides, and the Empty
        ' template is the fallback.
        PropertyParent = mCell.PropertyParent(iProperty)
        If PropertyParent Is Nothing Then
            Return Empty        '--- Empty elemet will assign the default localPolicy for Cell propertie for bug 13382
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
            ' Base debug text first, then the cell text.
            Return String.Format("{0}{1}", MyBase._Debug, mCell._Debug)
        End Get
    End Property

#End Region

End Class
