Option Explicit On
Option Strict On


''' <summary>Property for Disaggregation of structure members (structure members of different dimensions in structures)</summary>
''' <remarks> When director sets up a selection rule , interface sets the 
   ''' value of the structure to individual structure elements
   ''' values for interface- none , absolute 
   '''
   ''' Note 1712554 - Queries that reference noncumulative KF take long time
   ''' in the director returns the properties for LKF as e.g.
   ''' <ap:Property id="Aggregation" visibility="true">
   ''' <ap:Value low="NOPRINT"/>
   ''' </ap:Property>
   ''' <ap:Property id="Disaggregation" visibility="true">
   ''' <ap:Value low="X"/>
   ''' </ap:Property>
   ''' Note: Disaggregation = "X" is not correctly translated into abap! It should be translated into 'N' instead
   ''' we have to introduce a new option key = '0' which is set per default and will happen when DECR has set Disaggregation = "X"
   ''' Regarding XML it should not happen that Disaggregation = 'X' is put out - here it will automatically be exchanged.
   ''' </remarks>
Friend Class QDpDisaggregation
	Inherits QDpEnumeratorBase
	Implements IQDPropertyPrio
	Private Const cPropertyName As String = "Disaggregation"

	Public Const NoDisaggregation As String = "0"
	Public Const Absolute As String = "1"
	Public Const Relative As String = "2"

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		' Not restricted: the full MetaDisaggregation list comes from the base ValuesAllowed.
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaDisaggregation
		pDisplayText = QDgGlobal.TextPool("570", cPropertyName)						' Disaggregation
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	''' <summary>
	''' A caller-given property name lets the same handling serve properties stored under
	''' another name.
	''' </summary>
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	''' <summary>Checks if the selection restriction dialog can be shown</summary>
	''' <returns>Dialog is shown - True, else False</returns>
	Public Overrides Function IsCheckAllowed() As Boolean
		' Same owner kinds as DecimalPlaces and Hidden.
		If QDgGlobal.TypeChecks.IsStructureMember(pOwner) Then Return True
		If QDgGlobal.TypeChecks.IsCell(pOwner) Then Return True  'Bug 77155
           If QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) Then Return True
           If QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) Then Return True
           Return False
       End Function

	' Implementation of the IQDPropertyPrio interface
	Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
		Get
			' Shares priority 12 with DisaggregationFunction.
			Return 12
		End Get
	End Property

	Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
		Get
			Dim eEle As QDbElement = Nothing

			' Nothing for owners that are not QDbElement.
			If TypeOf pOwner Is QDbElement Then
				eEle = CType(pOwner, QDbElement)
			End If
			Return eEle
		End Get

	End Property
End Class
