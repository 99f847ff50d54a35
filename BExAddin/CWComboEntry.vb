''' <summary>
''' Holds a key, display text and an arbitrary value for one choice. ToString returns the text, so a
''' list control that renders items through ToString shows Text, while Key and Value remain on the
''' selected object.
''' </summary>
Class CWComboEntry

#Region "Member"
	Private pKey As String
	Private pText As String
	Private pValue As Object
#End Region

#Region "Constructors"
	Friend Sub New(ByVal iKey As String, ByVal iText As String, ByVal iValue As Object)
		pKey = iKey
		pText = iText
		pValue = iValue
	End Sub

#End Region

#Region "Properties"
	Friend Property Key() As String
		Get
			Return pKey
		End Get
		Set(ByVal value As String)
			pKey = value
		End Set
	End Property

	Friend Property Text() As String
		Get
			Return pText
		End Get
		Set(ByVal value As String)
			pText = value
		End Set
	End Property

	Friend Property Value() As Object
		Get
			Return pValue
		End Get
		Set(ByVal value As Object)
			pValue = value
		End Set
	End Property
#End Region

#Region "Methods"
	Public Overrides Function ToString() As String
		Return pText
	End Function
#End Region

End Class
