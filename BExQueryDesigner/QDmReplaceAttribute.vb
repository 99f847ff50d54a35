' Builds the choice list for attribute replacement: three fixed entries first, then one entry for
' each attribute of the assigned characteristic, keyed by attribute name. Create reuses the info
' object registered under "1REPLACE_ATTRIBUTE" in QDgGlobal.InfoObjects, or builds a new one, and
' runs the type check before the cast. Assigning Characteristic clears Values.Loaded, so the next
' LoadValues builds the list for the new characteristic.
Option Strict On
Option Explicit On

Friend Class QDmReplaceAttribute
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1REPLACE_ATTRIBUTE"
	Private mCharacteristic As QDbCharacteristic

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmReplaceAttribute
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmReplaceAttribute
		End If
		CreateTypeCheck(iObj, GetType(QDmReplaceAttribute))
		Return CType(iObj, QDmReplaceAttribute)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Property Characteristic() As QDbCharacteristic
		Get
			Return mCharacteristic
		End Get
		Set(ByVal Value As QDbCharacteristic)
			mCharacteristic = Value
			' This reset happens on every assignment, even when the same characteristic is
			' assigned again.
			Values.Loaded = False
		End Set
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			CreateValue("1ATTRREF", QDgGlobal.TextPool("533", "Characteristic reference (constant value 1)"))
			CreateValue("0SIGNCH", QDgGlobal.TextPool("309", "Sign inversion"))
			CreateValue("1ATTRKEY", QDgGlobal.TextPool("593", "Characteristic key"))
			' With no characteristic, the list holds only the three fixed entries but is still
			' marked loaded.
			If mCharacteristic IsNot Nothing Then
				If mCharacteristic.AttributesExist = True Then
					' Attributes are fetched only when they exist and are not yet loaded. The loop
					' below reads whatever the collection then holds.
					If mCharacteristic.Attributes.Loaded = False Then
						mCharacteristic.GetAttributes(False)
					End If
				End If
				Dim iAttrMeta As QDbAttributeMeta = Nothing
				For Each iAttrMeta In mCharacteristic.Attributes
					CreateValue(iAttrMeta.Name, iAttrMeta.Text.ValueResolvedPlain)
				Next
			End If
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
