' Property whose value is an IQDNamedObject, read and written through typed accessors that cast
' the stored object. It counts as default when the base says so, and also when no usable low/high
' object is held.
Option Explicit On
Option Strict On

''' <summary>
''' Class of a property, that relates to a (low-high)IQDNamedObject
''' </summary>
''' <remarks></remarks>
Class QDpNamedObject
    Inherits QDpPropertyBase

#Region " constructors "
    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " serialisation "
    Public Overrides Property IsDefault() As Boolean
        Get
            If MyBase.IsDefault Then
                Return True
            End If
            ' Also default when the value is Nothing, is not an IQDNamedObject, or carries
            ' LowHighFlag Nil; only an object with a set flag counts as a real value.
            Return pValue Is Nothing OrElse Not (TypeOf pValue Is IQDNamedObject) OrElse CType(pValue, IQDNamedObject).LowHighFlag = QDeLowHighFlag.Nil
        End Get
        Set(ByVal Value As Boolean)
            MyBase.IsDefault = Value
        End Set
    End Property
#End Region

#Region " value handling "
    Public Shadows Property Value() As IQDNamedObject
        Get
            Return CType(MyBase.Value, IQDNamedObject)
        End Get

        Set(ByVal Value As IQDNamedObject)
            MyBase.Value = Value
        End Set
    End Property

    Public Shadows Function ValueDefault() As IQDNamedObject
        Return CType(MyBase.ValueDefault, IQDNamedObject)
    End Function

    Public Shadows Function ValueResolved() As IQDNamedObject
        Return CType(MyBase.ValueResolved, IQDNamedObject)
    End Function
#End Region

End Class
