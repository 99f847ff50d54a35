' A string property that names a characteristic, restricted to its allowed values. When the owner
' is an exception cell restriction, ValuesAllowed lists the metadata entries for the
' characteristics of that restriction's exception. For any other owner the list is empty.
Option Explicit On 
Option Strict On

Friend Class QDpCharacteristicQuery
	Inherits QDpString
	
	Const cPropertyName As String = "CharacteristicQuery"
	
	Public Const Nil As String = ""
	
	''' <summary>
	''' Called after the base constructor in both constructors, so the restriction holds for every
	''' instance.
	''' </summary>
	Private Sub Init ()
		Me.pValuesAllowedRestricted = True
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
		Init
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
		Init
	End Sub
	
	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lMetaCharacteristic As QDmCharacteristic
		Dim rValuesAllowed As QDcValue
		Dim lExceptionCellRestriction As QDbExceptionCellRestriction
		Dim lCharacteristic As QDbCharacteristic
		
		lMetaCharacteristic = QDmMetaBase.MetaCharacteristic
		rValuesAllowed = New QDcValue (lMetaCharacteristic, QDgGlobal.DisplayClassAndMethod)
		lExceptionCellRestriction = Nothing
		lCharacteristic = Nothing
		' Loads the metadata values that the name lookups in the loop below need.
		lMetaCharacteristic.GetValues (False)
		
		If TypeOf pOwner Is QDbExceptionCellRestriction Then
			lExceptionCellRestriction = DirectCast(pOwner,QDbExceptionCellRestriction)
			For Each lCharacteristic In lExceptionCellRestriction.Exception.Characteristics
				rValuesAllowed.Add(lMetaCharacteristic.Values(lCharacteristic.Name.Value))
			Next
		End If
		
		Return rValuesAllowed
	End Function	
End Class
