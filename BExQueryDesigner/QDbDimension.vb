''' <summary>
''' Dimension group element whose constructors set type, subtype and icon to Dimension, with a
''' shared Empty instance returned by EmptyInstance.
''' </summary>
Friend Class QDbDimension
	Inherits QDbGroup

    Public Shared ReadOnly Empty As QDbDimension

	Shared Sub New()
		Empty = New QDbDimension
	End Sub

	Public Overrides Function EmptyInstance() As QDbElement
		Return Empty
	End Function

#Region "Construktor Funktions"
	Private Sub Init()
		pElementType = QDeElementType.Dimension
		pElementSubType = QDeElementType.Dimension
		pIconId = QDgConstants.IconId.Dimension
	End Sub

	Public Sub New()
		Init()
	End Sub

	Public Sub New(ByVal iUid As String)
		MyBase.New(iUid)
		Init()
	End Sub
#End Region

End Class
