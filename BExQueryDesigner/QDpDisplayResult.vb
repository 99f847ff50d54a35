Option Explicit On
Option Strict On

''' <summary>Property for display result objects for drilldowns</summary>
Friend Class QDpDisplayResult
    Inherits QDpEnumeratorBase
    ''' <summary>
    ''' Result-line display setting; the check dialog is allowed only for drilldown owners.
    ''' </summary>
    Private Const cPropertyName As String = "DisplayResult"

    Public Const DisplayNever As String = "U"                               'No result object will be displayed
    Public Const DisplayIfMoreThanOneEntry As String = "C"                  'Result object will only be displayed if the input parameter expects more than one value
    Public Const DisplayAlways As String = "Z"                              'Result object will always be displayed

    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        ' Not restricted: the full MetaDisplayResult list comes from the base ValuesAllowed.
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaDisplayResult
        pDisplayText = QDgGlobal.TextPool("346", "Display of result lines")						' Display of result lines
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <summary>
    ''' A caller-given property name lets the same handling serve another stored property.
    ''' </summary>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    ''' <summary>Checks if the selection restriction dialog can be shown</summary>
    ''' <returns>Dialog is shown - True, else False</returns>
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
End Class
