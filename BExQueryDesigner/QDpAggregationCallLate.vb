''' <summary>
''' A Boolean property that reads True whenever its owner is a structure-member formula or a cell
''' formula, and otherwise reads the stored value. Its ABAP form inverts the base mapping: a blank
''' base flag reads as "0" and anything else as an empty string; writing "0" stores a blank and any
''' other text stores "X".
''' </summary>
Friend Class QDpAggregationCallLate
	Inherits QDpBoolean
	
	Const cPropertyName As String = "AggregationCallLate"
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
	End Sub
	
	Protected Overrides Property pValue() As Object
		Get
			Select Case True
				Case TypeOf pOwner Is QDbStructureMemberFormula
					Return True
				Case TypeOf pOwner Is QDbCellFormula
					Return True
				Case Else
					Return MyBase.pValue
			End Select
		End Get
		Set (iValue As Object)
			MyBase.pValue = iValue
		End Set
	End Property
	
	Public Overrides Property AbapValue() As String
		Get
			If MyBase.AbapValue = " "
				Return "0"
			Else
				Return ""
			End If
		End Get
		Set (iValue As String)
			If iValue = "0"
				MyBase.AbapValue = " "
			Else
				MyBase.AbapValue = "X"
			End If
		End Set
	End Property
End Class
