' Holds a query element's disaggregation function as an enumerated string property. Backend values
' pass through AbapValue, which keeps empty and Equal unchanged and turns any member Uid into THIS
' when it is the owner's own Uid and into FOLLOWING otherwise. Setting THIS through pValue also
' writes the owner's Uid into the element's DisaggregationReference before the value is stored.
' IsCheckAllowed, PrioIndex and Element expose the property to the dialog check and to priority
' handling.
Option Explicit On
Option Strict On


''' <summary>Property for Disaggregation Function</summary>
Friend Class QDpDisaggregationFunction
    Inherits QDpEnumeratorBase
    Implements IQDPropertyPrio
    Private Const cPropertyName As String = "DisaggregationFunction"

    ''' <summary>
    ''' For any input other than empty or Equal, THIS and FOLLOWING are the only values the
    ''' AbapValue setter stores.
    ''' </summary>
    Public Const Equal As String = "0000000000000000000000000"
    Public Const ThisStrmem As String = "THIS"
    Public Const OtherStrMem As String = "FOLLOWING"

    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaDisaggregationFunction
        pDisplayText = QDgGlobal.TextPool("581", "Disaggregation Function")      'Disaggregation Function
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get
        Set(ByVal Value As String)
            ' Stays empty when the owner is not a QDbElement, so any non-empty input other than
            ' Equal then maps to FOLLOWING.
            Dim eStruUid As String = ""
            If TypeOf pOwner Is QDbElement Then
                eStruUid = CType(pOwner, QDbElement).Uid
            End If
            Dim eAbapValue As String = Value
            ' Example: with owner Uid "A1", input "A1" stores THIS and input "B7" stores
            ' FOLLOWING; the concrete other Uid is not kept by this property.
            If eAbapValue = "" OrElse eAbapValue = QDpDisaggregationFunction.Equal Then
                MyBase.AbapValue = Value
            ElseIf eAbapValue = eStruUid Then
                MyBase.AbapValue = QDpDisaggregationFunction.ThisStrmem
            Else
                MyBase.AbapValue = QDpDisaggregationFunction.OtherStrMem
            End If
        End Set
    End Property

    ''' <summary>Set the value of the property. </summary>
    ''' <value>The new property value</value>
    ''' <remarks>If this = element a structure reference is setup (class QDbElement needs to support this). Define MyBase as QDpString not QDpInt- otherwise H 4 G 4 would not show</remarks>
    Protected Overrides Property pValue() As Object
        Get
            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            ' Runs only for a non-Nothing value that is a different object from the current one;
            ' the reference is written before MyBase.pValue is assigned.
            If (Not Value Is MyBase.pValue) AndAlso Not Value Is Nothing Then
                If Value.ToString = QDpDisaggregationFunction.ThisStrmem Then
                    Dim eMember As IQDStructureMember = Nothing
                    Dim eElement As QDbElement = Nothing
                    If TypeOf pOwner Is IQDStructureMember Then
                        eMember = CType(pOwner, IQDStructureMember)
                        If Not eMember Is Nothing Then
                            ' An owner implementing IQDStructureMember must also be a QDbElement
                            ' here, or this cast fails.
                            eElement = CType(eMember, QDbElement)
                            eElement.DisaggregationReference.Value = eMember.Uid
                        End If
                    End If
                End If
            End If
            MyBase.pValue = Value
        End Set
    End Property

    ''' <summary>Checks if the selection restriction dialog can be shown</summary>
    ''' <returns>Dialog is shown - True, else False</returns>
    Public Overrides Function IsCheckAllowed() As Boolean
        If QDgGlobal.TypeChecks.IsStructureMember(pOwner) Then Return True
        If QDgGlobal.TypeChecks.IsCell(pOwner) Then Return True  'Bug 77155
        If QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) Then Return True
        If QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) Then Return True
        Return False
    End Function

    ' Implementation of the IQDPropertyPrio interface
    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            Return 12
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim eEle As QDbElement = Nothing

            If TypeOf pOwner Is QDbElement Then
                eEle = CType(pOwner, QDbElement)
            End If
            Return eEle
        End Get

    End Property
End Class
