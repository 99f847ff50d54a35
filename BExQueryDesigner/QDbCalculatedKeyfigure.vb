' Defines a formula element that counts as a calculated keyfigure. A shared Empty template is
' built once in the static constructor, and EmptyInstance and PropertyParent both hand it out.
' Load filters the base loader's results by class, while Create returns the element already
' registered under a uid or builds a new one. CommandAllowed and ContextMenu make their own
' adjustments first and call the base last, so the base sees and can still change the accumulated
' result.
Imports dramevel.bi.et.Communication

''' <summary>
''' Calculated keyfigure
''' </summary>
''' <remarks></remarks>
Friend Class QDbCalculatedKeyfigure
    Inherits QDbFormula
    Implements IQDValueType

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
	Public Shared Shadows ReadOnly Empty As QDbCalculatedKeyfigure

	'------------------------------------------------------------------------------
	' Static
	'------------------------------------------------------------------------------

	''' <summary>
	''' Constructor (static)
	''' </summary>
	''' <remarks></remarks>
	Shared Sub New()
        ' Empty goes through the public constructor, so Init has already set its element type,
        ' icon and tables before the property defaults below are assigned.
        Empty = New QDbCalculatedKeyfigure
		'... Initialize Property Values
		Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("247", "New calculated keyfigure")    'New calculated keyfigure
		Empty.SignInversion.Value = False
		Empty.ScalingFactor.Value = ""
		Empty.DecimalPlaces.Value = ""
		' Both currency settings start as QDbValue.Empty rather than as empty strings like the
		' scaling and decimal settings above.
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
		Return Empty
	End Function


	'------------------------------------------------------------------------------
	' Load
	'------------------------------------------------------------------------------

	''' <summary>
	''' Load calculated keyfigures
	''' </summary>
	''' <param name="iInfoProvider">info provider</param>
	''' <returns>element collection</returns>
	''' <remarks></remarks>
	Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
		Dim cElement As QDbElement
		'--- Create Class
		Dim cElementCollection As New QDcElement("QDbCalculatedKeyfigure::Load")
		'--- Load
		Dim cElementCollectionTmp As QDcElement = QDbElement.Load(iInfoProvider, QDeElementType.CalculatedKeyfigure)
		' The base loader is asked for the CalculatedKeyfigure element type, but only objects that
		' really are this class are kept. If nothing matches, an empty collection is returned, not
		' Nothing.
		For Each cElement In cElementCollectionTmp
			If TypeOf cElement Is QDbCalculatedKeyfigure Then
				Call cElementCollection.Add(cElement, False)
			End If
		Next
		'--- Return Element Collection
		Return cElementCollection
	End Function

#End Region

#Region "Element"

	'------------------------------------------------------------------------------
	' Constructor
	'------------------------------------------------------------------------------

  ''' <summary>
  ''' Initialize 
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Init()
    ' Type and subtype are both CalculatedKeyfigure, which is the type Load passes to the base
    ' loader.
    pElementType = QDeElementType.CalculatedKeyfigure
    pElementSubType = QDeElementType.CalculatedKeyfigure
    pIconId = QDgConstants.IconId.CalculatedKeyfigure
    ' Table flags are combined with Or, so this element needs the formula, formula line and base
    ' object tables together.
    pRequiredTables = IRZX0.QueryTableName.formula Or IRZX0.QueryTableName.formula_line Or IRZX0.QueryTableName.base_object
    Reusable = True
  End Sub

  ''' <summary>
  ''' Constructor (new element)
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    MyBase.New()
    ' Init runs after the base constructor, so these field values replace anything the base
    ' constructor assigned to them.
    Init()
  End Sub

  ''' <summary>
  ''' Constructor (existing element)
  ''' </summary>
  ''' <param name="iUid"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal iUid As String)
    MyBase.New(iUid)
    Init()
  End Sub

  ''' <summary>
  ''' Create (function)
  ''' </summary>
  ''' <param name="iUid"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Shared Function Create(ByVal iUid As String) As QDbCalculatedKeyfigure
    '--- Get Element
    Dim cElement As QDbElement = QDgGlobal.Elements.Item(iUid)
    ' An existing element of the right type is returned unchanged, so repeated calls with one uid
    ' yield the same object.
    If cElement Is Nothing Then                 '--- Create new element
      cElement = New QDbCalculatedKeyfigure(iUid)
    ElseIf (TypeOf cElement Is QDbCalculatedKeyfigure) = False Then
      ' A uid already taken by another element type is an error rather than a silent replacement;
      ' the exception message and its Uid property identify the conflicting element.
      Dim cXcs As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                       cElement.Text.Value _
                                                       , cElement.Uid _
                                                       , cElement.GetType.Name _
                                                       , "QDbCalculatedKeyfigure"))
      cXcs.Uid = cElement.Uid
      Throw cXcs
    End If
    '--- Return Element
    Return CType(cElement, QDbCalculatedKeyfigure)
  End Function


  ''' <summary>
  ''' Description
  ''' </summary>
  ''' <param name="iDescriptionType">Description type</param>
  ''' <value></value>
  ''' <returns>Description</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
    Get
      ' Only the object name and the two save command texts are specific to this class; every
      ' other description type comes from the base.
      Select Case iDescriptionType
        Case QDeDescriptionType.ObjectName
          Return QDgGlobal.TextPool("176", "Calculated keyfigure")      'Calculated keyfigure
        Case QDeDescriptionType.SaveCommandText
          Return QDgGlobal.TextPool("ZVU", "Save calculated keyfigure")      'Save calculated keyfigure
        Case QDeDescriptionType.SaveAsCommandText
          Return QDgGlobal.TextPool("ZVG", "Save calculated keyfigure as...")      'Save calculated keyfigure as...
        Case Else
          Return MyBase.Description(iDescriptionType)
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unconditionally True for this class, whatever the formula contains.
  ''' </summary>
  Public Overrides ReadOnly Property IsKeyfigure() As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Command Allowed
  ''' </summary>
  ''' <param name="iCommand"></param>
  ''' <param name="iCommandContext"></param>
  ''' <param name="cResult"></param>
  ''' <remarks></remarks>
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext _
                                      , ByRef cResult As QDeCommandAllowed)
    ' NewCalculated is allowed only in an info provider area; elsewhere it matches none of these
    ' branches and cResult is left as it was. EditElement is allowed in every area and Cut is
    ' always refused, but the base call below can still change the result.
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) = True AndAlso iCommand.Name = "NewCalculated" Then
      '--- all
      Call ToCommandAllowed(True, cResult)
    ElseIf iCommand.Name = "EditElement" Then
      Call ToCommandAllowed(True, cResult)
    ElseIf iCommand.Name = "Cut" Then
      Call ToCommandAllowed(False, cResult)
    End If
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

    ' Flags are added with Or, so bits already set by the caller are kept. In an info provider
    ' area this adds new, edit and save entries.
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) = True Then
      cPopupMenu = cPopupMenu Or _
          QDePopupMenu.CalculatedNew Or _
          QDePopupMenu.EditElement Or _
          QDePopupMenu.SaveElement
    End If
    Select Case iCommandContext.AreaType()

      ' Inserting the element as a token is offered only in the formula operands area.
      Case QDeAreaType.FormulaOperands
        cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken

    End Select
    '--- call base
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
  End Sub

  ''' <summary>
  ''' The keyfigure meta characteristic is returned for every instance, with no lookup.
  ''' </summary>
  Public ReadOnly Property Characteristic() As QDbCharacteristic Implements IQDValueType.Characteristic
    Get
      Return QDmMetaBase.MetaKeyfigure
    End Get
  End Property

  Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic
    ' The view argument is ignored; the result is the same as Characteristic.
    DisplayCharacteristic = QDmMetaBase.MetaKeyfigure
  End Function

  Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
    ' The shared Empty template is the parent for every property, so property defaults come from
    ' the values set in the static constructor.
    Return Empty
  End Function

#End Region

End Class
