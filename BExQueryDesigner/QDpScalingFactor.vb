' Declares the number-scale property of an element. It offers values from the scaling-factor
' metadata, applies to four kinds of owner only, and takes part in priority handling with
' NumberScale as its index.
Option Explicit On
Option Strict On

''' <summary>Property for the scaling factor (number scale)</summary>
Friend Class QDpScalingFactor
    Inherits QDpEnumeratorBase
    Implements IQDPropertyPrio

    Private Const cPropertyName As String = "ScalingFactor"

    Protected Overrides Sub Init()
        ' Unlike sign presentation and the sort properties, this property leaves
        ' pValuesAllowedRestricted False, and it sets no display text here.
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaScalingFactor
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    ''' <summary>The same elements as for the decimal places may be checked.</summary>
    Public Overrides Function IsCheckAllowed() As Boolean
        ' The checks run in order and stop at the first match; any other owner, a query included,
        ' is refused.
        If QDgGlobal.TypeChecks.IsStructureMember(pOwner) Then Return True
        If QDgGlobal.TypeChecks.IsCell(pOwner) Then Return True
        If QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) Then Return True
        If QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) Then Return True
        Return False
    End Function

    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            Return QDePrioProperties.NumberScale
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            ' TryCast gives Nothing for an owner that is not a QDbElement instead of throwing.
            Return TryCast(pOwner, QDbElement)
        End Get
    End Property
End Class
