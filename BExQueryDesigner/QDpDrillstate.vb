Option Explicit On
Option Strict On

''' <summary>
''' Class for drill state property of structure elements.
''' </summary>
''' <remarks>
''' Initial state of drill state:
''' <list type="bullet">
'''   <item>parent always initially collapsed</item>
''' </list>
''' Next interface list needs to be implemented (should be implemented in QDpString):
''' <list type="bullet">
'''   <item>AdaptToChangeOfLowAndHigh()</item>
'''   <item>AssignAC(ByVal iACPropertyValue As QDpString)</item>
'''   <item>CompareTo(ByVal iPropertyValue As QDpString) As Integer; Compares also the content of the 'Value' attribute (Not only the reference);  Needed for 20050728</item>
''' </list>
''' In order to avoid that drill state will be transferred as Selection -> Element.drill state element has to be implemented as Friend or has To change to public!!!
''' </remarks>
Friend Class QDpDrillstate
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "DrillState"

	Public Const Expanded As String = "E"
	Public Const Collapsed As String = "C"
	Public Const Leaf As String = "L"

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		' Restricted: ValuesAllowed below offers only the states that fit the member's
		' children.
		pValuesAllowedRestricted = True
		pCharacteristic = QDmMetaBase.MetaDrillState
		pDisplayText = QDgGlobal.TextPool("564", "Drill State")						' Drill State
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	''' <param name="iPropertyName">Property name of DrillState property on which the Drilldown handling will be performed(e.g. "DrillState", "NavigationDrillState"); mainly required for action restore.</param>
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

       ''' <summary>
       ''' The read value is derived from the owner's children. A member without children always
       ''' reads Leaf, whatever is stored. A parent whose stored value is Leaf reads as Expanded.
       ''' Other stored values are returned unchanged.
       ''' </summary>
       Protected Overrides Property pValue() As Object
           Get
               Dim iMem As IQDStructureMember = Nothing

               ' get the value from element.drilldown
               If TypeOf pOwner Is IQDStructureMember Then
                   iMem = CType(pOwner, IQDStructureMember)
                   ' Children are counted on every read, so adding or removing children changes
                   ' the value at once.
                   If iMem.ChildMembers.Count > 0 Then
                       If Not (MyBase.pValue Is Nothing) AndAlso MyBase.pValue.ToString = Leaf Then Return "E"   'The parent member is always expanded (so it is not necessary to save this option)
                   Else
                       Return Leaf
                   End If
               End If
               Return MyBase.pValue
           End Get
           Set(ByVal Value As Object)
               ' Stored without a check, so the stored value can differ from what the getter
               ' returns.
               MyBase.pValue = Value
           End Set
       End Property

       ''' <summary>List of values allowed. Takes the input control variable type and processing type and subset the values accordingly.</summary>
       ''' <returns>List of values</returns>
       Public Overrides Function ValuesAllowed() As QDcValue
           Dim eChar As QDmDrillstate = QDmMetaBase.MetaDrillState
           Dim eValue As QDcValue = New QDcValue(eChar, QDgGlobal.DisplayClassAndMethod)
           Dim iMem As IQDStructureMember = Nothing

           ' Parents are offered Expanded and Collapsed, and leaves only Leaf. Leaf is therefore
           ' never allowed for a parent, matching the getter.
           eChar.GetValues(False)
           ' get the values from element.drilldown
           If TypeOf pOwner Is IQDStructureMember Then
               iMem = CType(pOwner, IQDStructureMember)
               If iMem.ChildMembers.Count > 0 Then
                   eValue.Add(eChar.Values(QDpDrillstate.Expanded), False)
                   eValue.Add(eChar.Values(QDpDrillstate.Collapsed), False)
               Else
                   eValue.Add(eChar.Values(QDpDrillstate.Leaf), False)
               End If
           Else
               ' Owners that are not structure members get only their current value, as both key
               ' and text, so the check always accepts it.
               eValue.Add(New QDbValue(Value, Value), False)
           End If

           Return eValue
       End Function

	''' <summary>Checks if the selection restriction dialog can be shown</summary>
	''' <returns>Dialog is shown - True, else False</returns>
	Public Overrides Function IsCheckAllowed() As Boolean
		' Only structure members may open the check dialog.
		If QDgGlobal.TypeChecks.IsStructureMember(pOwner) = True Then
			Return True
		Else
			Return False
		End If
	End Function
   End Class
