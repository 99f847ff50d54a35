Option Explicit On
Option Strict On

' Namespace of the Query Designer
''' <summary>Property for setting variable entry type</summary>
Friend Class QDpEntryType
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "EntryType"										'Name of the property (Used for personalization)

    ''' <summary>
    ''' Nil is never returned by ValueInitial below.
    ''' </summary>
    Public Const Nil As String = ""													'Initial value
    Public Const [Optional] As String = "0"
    Public Const Duty As String = "1"
    Public Const MegaDuty As String = "2"

    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaEntryType
        pDisplayText = QDgGlobal.TextPool("ZXH", "Variable Is")						' Variable Is
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <summary>Initial value for characteristic</summary>
    ''' <returns>Initial return value</returns>
    ''' <remarks>Dependencies: VariableType, ProcessingType</remarks>
    Protected Overrides Function ValueInitial() As String
        Dim eVar As QDbVariable = Nothing, eToReturn As String

        ' Optional is the start value for every owner. The input-control branch assigns the
        ' same value, so the result does not vary with VariableType or ProcessingType.
        eToReturn = QDpEntryType.[Optional]
        If TypeOf pOwner Is QDbVariable Then
            eVar = CType(pOwner, QDbVariable)
            If eVar.VariableType.Value = QDpVariableType.InputControl _
                AndAlso eVar.ProcessingType.Value = QDpProcessingType.EntryType Then eToReturn = QDpEntryType.[Optional]
        End If
        Return eToReturn
    End Function

    ''' <summary>List of values allowed. Takes the input control variable type and processing type and subset the values accordingly.</summary>
    ''' <returns>List of values</returns>
    ''' <remarks> Bug 600562</remarks>
    Public Overrides Function ValuesAllowed() As QDcValue
        Dim eChar As QDmEntryType = QDmMetaBase.MetaEntryType
        Dim eValue As QDcValue = New QDcValue(eChar, QDgGlobal.DisplayClassAndMethod)
        Dim eVar As QDbVariable
        Dim isEntryTypeFilled As Boolean = False

        eVar = Nothing

        If TypeOf pOwner Is QDbVariable Then
            eVar = CType(pOwner, QDbVariable)
            ' Metadata values are loaded before eChar.Values is read.
            eChar.GetValues(False)

            ' Input controls with EntryType processing may only be Optional. Other variables
            ' get the full metadata list, and owners that are not variables get an empty list.
            If eVar.VariableType.Value = QDpVariableType.InputControl _
                AndAlso eVar.ProcessingType.Value = QDpProcessingType.EntryType Then
                isEntryTypeFilled = True
                eValue.Add(eChar.Values(QDpEntryType.[Optional]), False)
            End If
            If Not isEntryTypeFilled Then
                eValue.AddRange(eChar.Values, False)
            End If
        End If

        Return eValue
    End Function
End Class
