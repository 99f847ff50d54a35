' Holds an element's currency conversion type and pairs it with a separate target-currency
' property given at construction. Each of the three flag properties resolves the value, casts it
' to QDbValueTranslationTypeCurrency and calls Init on it before reading its flag. All three
' therefore answer False when nothing resolves or the value is of another type. Through
' IQDPropertyPrio it reports CurConvType as priority and its owner as element.
Option Explicit On
Option Strict On

''' <summary>Currency conversion type of an element; it applies to its target currency.</summary>
Friend Class QDpTranslationTypeCurrency
    Inherits QDpNamedObject
    Implements IQDPropertyPrio

    Private Const cPropertyName As String = "ConversionTypeCurrency"

    Private ReadOnly mTargetCurrency As QDpNamedObject

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iTargetCurrency As QDpNamedObject)
        MyBase.New(iOwner, cPropertyName)
        mTargetCurrency = iTargetCurrency
    End Sub

    Public ReadOnly Property TargetCurrency() As QDpNamedObject
        Get
            ' The flags below do not read this property; they come from the conversion type alone.
            Return mTargetCurrency
        End Get
    End Property

    ''' <summary>The conversion type chosen (resolved), with its target currency looked up.</summary>
    Private Function ConversionType() As QDbValueTranslationTypeCurrency
        ' TryCast yields Nothing for an unresolved value or one of another type. Init runs again
        ' on every call, so each flag read repeats it.
        Dim lType As QDbValueTranslationTypeCurrency = TryCast(MyBase.ValueResolved(), QDbValueTranslationTypeCurrency)
        If lType IsNot Nothing Then lType.Init()
        Return lType
    End Function

    Public ReadOnly Property ProvidesTargetCurrency() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeCurrency = ConversionType()
            Return lType IsNot Nothing AndAlso lType.ProvidesTargetCurrency
        End Get
    End Property

    Public ReadOnly Property TargetCurrencyFromInfoObject() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeCurrency = ConversionType()
            Return lType IsNot Nothing AndAlso lType.TargetCurrencyFromInfoObject
        End Get
    End Property

    Public ReadOnly Property TargetCurrencyFromVariable() As Boolean
        Get
            Dim lType As QDbValueTranslationTypeCurrency = ConversionType()
            Return lType IsNot Nothing AndAlso lType.TargetCurrencyFromVariable
        End Get
    End Property

    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            Return QDePrioProperties.CurConvType
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            ' An owner that is not a QDbElement gives Nothing.
            Return TryCast(pOwner, QDbElement)
        End Get
    End Property
End Class
