' An enumerated property that names a reference characteristic, restricted to the characteristics
' the metadata offers. ValuesAllowed loads the metadata values and then builds a fresh list on
' each call from the non-technical characteristics, filtered to those in dimensions. The check is
' allowed for the same owner kinds as exception aggregation. The ABAP setter turns "0" into the
' empty Nil value.
Option Explicit On 
Option Strict On

Friend Class QDpAggregationReference
	Inherits QDpEnumeratorBase
	
	Const cPropertyName As String = "AggregationReference"
	
	Public Const Nil As String = ""
	
	Public Shared ShowEmpty As Boolean = False
	
	Protected Overrides Sub Init ()
		Me.pValuesAllowedRestricted = True
		Me.pCharacteristic = QDmMetaBase.MetaCharacteristic
		Me.pDisplayText = QDgGlobal.TextPool ("408", "Reference Characteristic")
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)	
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)	
	End Sub
	
	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lMetaCharacteristic As QDmCharacteristic
		Dim rValuesAllowed As QDcValue
		
		lMetaCharacteristic = QDmMetaBase.MetaCharacteristic
		rValuesAllowed = New QDcValue (lMetaCharacteristic, "QDpAggregationReference::ValuesAllowed")
		
		' Loads the characteristic metadata values before they are filtered below.
		lMetaCharacteristic.GetValues (True)
		rValuesAllowed.AddRange (lMetaCharacteristic.ValuesNonTechnical(QDeInfoObjectFilter.InDimensions), False)
		
		Return rValuesAllowed
	End Function	
	
	Public Overrides Function IsCheckAllowed () As Boolean
		If Not TypeOf pOwner Is QDbStructureMemberFormula AndAlso _
			Not TypeOf pOwner Is QDbCellFormula AndAlso _
			Not QDgGlobal.TypeChecks.IsRestrictedKeyfigure (pOwner) AndAlso _
			Not QDgGlobal.TypeChecks.IsCalculatedKeyfigure (pOwner)
			Return False
		End If
		
		Return True
	End Function
	
	Public Overrides Property AbapValue() As String
		Get
			Return MyBase.AbapValue
		End Get
		Set (iValue As String)
			' "0" arrives as the marker for no reference and is stored as Nil; every other value
			' passes through unchanged.
			Select Case iValue
				Case "0"
					iValue = ""
			End Select
			MyBase.AbapValue = iValue
		End Set
	End Property
	
End Class
