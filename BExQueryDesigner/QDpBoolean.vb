' A property that stores a Boolean and converts it to and from the ABAP flag form: "X" for True
' and a single space for False. On write the text is normalized first, and only a result equal to
' "X" gives True; any other text gives False.
Option Explicit On 
Option Strict On

Friend Class QDpBoolean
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
	
	Public Overloads Function ValueDefault() As Boolean
		Return CBool (MyBase.ValueDefault)
	End Function
	
	Public Overloads Function ValueResolved() As Boolean
		Return CBool (MyBase.ValueResolved)
	End Function
	
	Public Overridable Overloads Property AbapValue() As String
		Get
			If Me.Value Then
				Return "X"
			Else
				Return " "
			End If
		End Get
		Set (iValue As String)
			Me.Value = (QDgGlobal.Normalize(iValue) = "X")
		End Set
	End Property
End Class
