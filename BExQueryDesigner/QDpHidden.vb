Option Explicit On
Option Strict On

''' <summary>
''' Class for hidden property of structure elements.
''' </summary>
''' <remarks>
''' Initial state of hidden property:
''' <list type="bullet">
'''   <item>Parent always not hidden</item>
'''   <item>Leaf depend on type of owning structure (structure member for restricted key figure are always hidden)</item>
''' </list>
'''	Bug 68096: all nodes should have the same behaviour
''' Next interface list needs to be implemented (should be implemented in QDpString):
''' <list type="bullet">
'''   <item>AdaptToChangeOfLowAndHigh()</item>
'''   <item>AssignAC(ByVal iACPropertyValue As QDpString)</item>
'''   <item>CompareTo(ByVal iPropertyValue As QDpString) As Integer die auch den Inhalt des 'Value'-Attributes mit vergleicht (Nicht nur die Referenz); wird fr den 20050728 benötigt.</item>
''' </list></remarks>
Friend Class QDpHidden
	Inherits QDpEnumeratorBase
       Private Const cPropertyName As String = "Hidden"					'Name of the property (Used for personalization)

       ''' <summary>
       ''' Default is produced only by ValueInitial and is never in the list that ValuesAllowed
       ''' builds.
       ''' </summary>
       Public Const [Default] As String = "#"
       Public Const Show As String = ""
       Public Const Hidden As String = "Y"
       Public Const VeryHidden As String = "X"

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		' Restricted: only the values added in ValuesAllowed are offered.
		pValuesAllowedRestricted = True
		pCharacteristic = QDmMetaBase.MetaHidden
		pDisplayText = QDgGlobal.TextPool("304", cPropertyName)		' Hidden
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

       ''' <param name="iPropertyName">Property name of hidden on which the Hidden handling will be performed (e.g. "Hidden"); mainly required for action restore.</param>
       Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
           MyBase.New(iOwner, iPropertyName)
       End Sub

	''' <summary>Set the value of the property. </summary>
	''' <value>The new property value</value>
	Protected Overrides Property pValue() As Object
		Get
			Return MyBase.pValue
		End Get
		Set(ByVal Value As Object)
			' Is compares references. Only a new instance is stored, and only then is the
			' owning element asked to redisplay.
			If Not Value Is MyBase.pValue Then
				MyBase.pValue = Value
				If TypeOf pOwner Is QDbElement Then CType(pOwner, QDbElement).OnRedisplayNecessary(Nothing)
			End If
		End Set
	End Property

	''' <summary>Initial value for characteristic</summary>
	''' <returns>Initial return value</returns>
	Protected Overrides Function ValueInitial() As String
		Dim eHidden As String = QDpHidden.Show

		' Show is the start value unless the new-default capability is on, in which case it is
		' Default.
		If QDgCapabilities.IsNewPropertyDefaultValue = True Then eHidden = QDpHidden.Default
		Return eHidden
	End Function

	''' <summary>Liste mit den erlaubten Values.</summary>
	''' <returns>Liste mit den erlaubten Values</returns>
	Public Overrides Function ValuesAllowed() As QDcValue                  ' bug: 621696
		Dim eChar As QDmHidden = QDmMetaBase.MetaHidden
           ' A new list is built on each call, under a fixed diagnostic name.
           Dim eValue As QDcValue = New QDcValue(eChar, "QDpHidden::ValuesAllowed")

		' Metadata values are loaded before eChar.Values is indexed by key.
		eChar.GetValues(False)
		'Bug 48229: take values from meta data
		eValue.Add(eChar.Values(QDpHidden.Show), True)
		eValue.Add(eChar.Values(QDpHidden.VeryHidden), True)
           ' Cells may only be Show or VeryHidden. Hidden is offered to every other owner.
           If Not (TypeOf pOwner Is IQDCell) Then eValue.Add(eChar.Values(QDpHidden.Hidden), True)
           Return eValue
	End Function

	''' <summary>Checks if the selection restriction dialog can be shown</summary>
	''' <returns>Dialog is shown - True, else False</returns>
	Public Overrides Function IsCheckAllowed() As Boolean
		' Same owner kinds as DecimalPlaces and Disaggregation.
		If QDgGlobal.TypeChecks.IsStructureMember(pOwner) Then Return True
		If QDgGlobal.TypeChecks.IsCell(pOwner) Then Return True  'Bug 77155
           If QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) Then Return True
           If QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) Then Return True
           Return False
       End Function

End Class
