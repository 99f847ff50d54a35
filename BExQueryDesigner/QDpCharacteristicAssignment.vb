' A string property that selects which characteristics a condition applies to: all (empty), the
' detail column, the detail row, or an explicit characteristic combination.
Option Explicit On 

Friend Class QDpCharacteristicAssignment
	Inherits QDpString
	
	Const cPropertyName As String = "CharacteristicAssignment"
	
	Public Const All As String = ""
	Public Const DetailColumn As String = "1COLUMN"
	Public Const DetailRow As String = "1ROW"
	Public Const CharacteristicCombination As String = "CHARACTERISTIC_COMBINATION"
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.new (iOwner, cPropertyName)
	End Sub
	
	Public Sub New(iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.new (iOwner, iPropertyName)
	End Sub
	
	Protected Overrides Property pValue() As Object
		Get
			Return MyBase.pValue
		End Get
		Set (ByVal value As Object)
			' When the owner is a condition, any value other than the combination code clears the
			' condition's explicit characteristic list before the new value is stored.
			If Not value.ToString = CharacteristicCombination AndAlso TypeOf(pOwner) Is QDbCondition Then
				Dim lCondition As QDbCondition = DirectCast(pOwner,QDbCondition)
				lCondition.Characteristics.Clear()
			End If
			MyBase.pValue = value
		End Set
	End Property
End Class
