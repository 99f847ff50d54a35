Option Explicit On
Option Strict On

''' <summary>Property for number of decimal places</summary>
Friend Class QDpDecimalPlaces
	Inherits QDpEnumeratorBase
	Implements IQDPropertyPrio

	''' <summary>
	''' Name used when the single-argument constructor is called; the second constructor stores
	''' the property under a caller-given name instead.
	''' </summary>
	Private Const cPropertyName As String = "DecimalPlaces"

	Public Const No As String = "0"
	Public Const One As String = "1"
	Public Const Two As String = "2"
	Public Const Three As String = "3"
	Public Const Four As String = "4"
	Public Const Five As String = "5"
	Public Const Six As String = "6"
	Public Const Seven As String = "7"
	Public Const Eight As String = "8"
	Public Const Nine As String = "9"
	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaDecimalPlaces
		pDisplayText = QDgGlobal.TextPool("307", "Precision")						'Precision
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	''' <param name="iPropertyName">Property name of Decimal Places property on which the Decimal Places handling will be performed (e.g. "DecimalPlaces", "AmountDecimalPlaces"); mainly required for action restore.</param>
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	''' <summary>Property setter and getter for the Decimal Places property</summary>
       Public Overrides Property AbapValue() As String
           Get
               Return MyBase.AbapValue
           End Get
           Set(ByVal Value As String)
               ' Non-blank input is parsed with Val and rounded by CInt, so "07" is stored as
               ' "7", "2.6" as "3" and "abc" as "0". A number beyond the Integer range makes CInt
               ' throw an OverflowException.
               Dim iPos As Integer = -1
               ' Input that normalizes to empty is assigned through Value, not AbapValue, so it
               ' is kept as given rather than turned into "0".
               If QDgGlobal.Normalize(Value) = "" Then
                   MyBase.Value = Value
               Else
                   iPos = CInt(Val(Value))
                   MyBase.AbapValue = iPos.ToString
               End If
           End Set
       End Property

	''' <summary>Checks if the selection restriction dialog can be shown</summary>
	''' <returns>Dialog is shown - True, else False</returns>
	Public Overrides Function IsCheckAllowed() As Boolean
		' The check dialog is allowed only for structure members, cells, restricted key
		' figures and calculated key figures.
		If QDgGlobal.TypeChecks.IsStructureMember(pOwner) Then Return True
		If QDgGlobal.TypeChecks.IsCell(pOwner) Then Return True  'Bug 77155
           If QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) Then Return True
           If QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) Then Return True
           Return False
       End Function

       ' Implementation of the IQDPropertyPrio interface


       Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
           Get
               ' This class uses priority 1, FormulaCollision uses 6, and both Disaggregation
               ' properties use 12.
               Return 1
           End Get
       End Property


       Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
           Get
               Dim eEle As QDbElement = Nothing

               ' Returns Nothing when the owner is not a QDbElement, so callers must handle
               ' Nothing.
               If TypeOf pOwner Is QDbElement Then
                   eEle = CType(pOwner, QDbElement)
               End If
               Return eEle
           End Get

       End Property
   End Class
