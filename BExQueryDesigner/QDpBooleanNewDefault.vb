' A Boolean property that, when the new-default capability is on, can also hold the marker "#",
' meaning "use the default". In that mode IsDefault is True when nothing or "#" is stored, and the
' ABAP getter reports "#" before it falls back to the X or space flag. With the capability off,
' both defer to the base behaviour.
Option Explicit On 
Option Strict On

Friend Class QDpBooleanNewDefault
	Inherits QDpPropertyBase
	
	Sub New (iOwner As IQDCollectionEntry, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
	End Sub
	
	Public Overloads Property Value() As Boolean
		Get
			Return CBool (MyBase.Value)
		End Get
		Set (ByVal iValue As Boolean)
			MyBase.Value = iValue
		End Set
	End Property
	
	Public Overrides Property IsDefault() As Boolean
		Get
			Dim rValue As Boolean
			
			rValue = False
			If QDgCapabilities.IsNewPropertyDefaultValue Then
				rValue = (Me.pValue Is Nothing OrElse Me.pValue.ToString = "#")
			Else
				rValue = MyBase.IsDefault
			End If
			Return rValue
		End Get
		Set (iValue As Boolean)
			If QDgCapabilities.IsNewPropertyDefaultValue Then
				If iValue Then
					' In this mode, setting IsDefault to False changes nothing; only True writes
					' the marker.
					Me.pValue = "#"
				End If
			Else
				MyBase.IsDefault = iValue
			End If
		End Set
	End Property
	
	Public Overloads Function ValueDefault() As Boolean
		Return CBool (MyBase.ValueDefault)
	End Function
	
	Public Overloads Function ValueResolved() As Boolean
		Return CBool (MyBase.ValueResolved)
	End Function
	
	Public Overridable Overloads Property AbapValue() As String
		Get

			If QDgCapabilities.IsNewPropertyDefaultValue AndAlso Me.IsDefault Then
				Return "#"
			ElseIf Me.Value Then
				Return "X"
			Else
				Return " "
			End If
		End Get
		Set (iValue As String)
			If QDgCapabilities.IsNewPropertyDefaultValue AndAlso iValue = "#" Then
				' Stores the marker directly in pValue, bypassing the Boolean Value setter so that
				' "#" is kept as text.
				pValue = iValue
			Else
				Me.Value = (QDgGlobal.Normalize(iValue) = "X")
			End If
		End Set
	End Property
End Class
