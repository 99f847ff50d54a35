' Holds an element's unit conversion type under the fixed name ConversionTypeUnit, paired with a
' target unit that is set once at construction. Each Boolean query resolves the current value
' afresh through ConversionType and reports False when the resolved value is not a unit conversion
' type.
Option Explicit On
Option Strict On

''' <summary>Unit conversion type of an element; it applies to its target unit.</summary>
Friend Class QDpTranslationTypeUnit
    Inherits QDpNamedObject
    Implements IQDPropertyPrio

    Private Const cPropertyName As String = "ConversionTypeUnit"

    Private ReadOnly mTargetUnit As QDpNamedObject

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iTargetUnit As QDpNamedObject)
        MyBase.New(iOwner, cPropertyName)
        mTargetUnit = iTargetUnit
    End Sub

    Public ReadOnly Property TargetUnit() As QDpNamedObject
        Get
            Return mTargetUnit
        End Get
    End Property

    ''' <summary>The conversion type chosen (resolved), with its target unit looked up.</summary>
    Private Function ConversionType() As QDbValueTranslationTypeUnit
        ' A resolved value of another type, or no value at all, gives Nothing here.
        Dim lType As QDbValueTranslationTypeUnit = TryCast(MyBase.ValueResolved(), QDbValueTranslationTypeUnit)
        ' Init runs on every lookup, so the flags below are read only after it.
        If lType IsNot Nothing Then lType.Init()
        Return lType
    End Function

    Public ReadOnly Property ProvidesTargetUnit() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeUnit = ConversionType()
            Return lType IsNot Nothing AndAlso lType.ProvidesTargetUnit
        End Get
    End Property

    Public ReadOnly Property TargetUnitFromInfoObject() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeUnit = ConversionType()
            Return lType IsNot Nothing AndAlso lType.TargetUnitFromInfoObject
        End Get
    End Property

    Public ReadOnly Property TargetUnitFromVariable() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeUnit = ConversionType()
            Return lType IsNot Nothing AndAlso lType.TargetUnitFromVariable
        End Get
    End Property

    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            ' The priority slot is a fixed constant, the same for every instance.
            Return QDePrioProperties2.UnitConvType
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            ' Nothing when the owner is not a QDbElement.
            Return TryCast(pOwner, QDbElement)
        End Get
    End Property
End Class
