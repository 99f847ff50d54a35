' Enumerated string property selecting how a formula collision on a query element is solved, with
' its values taken from the formula-collision metadata characteristic. The check is limited to
' structure-member owners, and the property reports priority index 6 together with its owning
' element for priority handling.
Option Explicit On
Option Strict On

Friend Class QDpFormulaCollision
	Inherits QDpEnumeratorBase
	Implements IQDPropertyPrio
	Private Const cPropertyName As String = "FormulaCollision"

	Public Const Nil As String = ""
	Public Const UseOlapDefault As String = "3"
	Public Const UseOwnFormula As String = "1"
	Public Const UseConcurrentFomula As String = "2"

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaFormulaCollision
		pDisplayText = QDgGlobal.TextPool("334", "Solve formula collision")						' Solve formula collision
	End Sub

	Public Sub New(ByVal iOwner As IQDCollectionEntry)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	''' <summary>
	''' True for any owner implementing IQDStructureMember, narrower than QDpDisaggregationFunction,
	''' which also accepts cells and key figures.
	''' </summary>
	Public Overrides Function IsCheckAllowed() As Boolean
		Return TypeOf pOwner Is IQDStructureMember
	End Function

	' Implementation of the IQDPropertyPrio interface

       Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
           Get
               Return 6
           End Get
       End Property


	Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
		Get
			Dim eEle As QDbElement = Nothing

			' Returns Nothing when the owner is not a QDbElement.
			If TypeOf pOwner Is QDbElement Then
				eEle = CType(pOwner, QDbElement)
			End If
               Return eEle
           End Get

       End Property
   End Class
