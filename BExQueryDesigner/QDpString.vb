Option Explicit On
Option Strict On

''' <summary>
''' A property holding a string. Without a value of its own, nor a parent or owner default, it
''' resolves to its initial value.
''' </summary>
Friend Class QDpString
    Inherits QDpPropertyBase

    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Shadows Property Value() As String
        Get
            If MyBase.Value Is Nothing Then Return ""
            Return MyBase.Value.ToString
        End Get
        Set(ByVal iValue As String)
            MyBase.Value = iValue
        End Set
    End Property

    ''' <summary>An unset string reads as empty text and empty text sets it back to default (so a default saved as empty text loads as default).</summary>
    Protected Overrides Property pValue() As Object
        Get
            If MyBase.pValue Is Nothing Then Return ""
            Return MyBase.pValue
        End Get
        Set(ByVal iValue As Object)
            If "".Equals(iValue) Then iValue = Nothing
            MyBase.pValue = iValue
        End Set
    End Property

    Public Overrides Property IsDefault() As Boolean
        Get
            Return MyBase.pValue Is Nothing
        End Get
        Set(ByVal iValue As Boolean)
            MyBase.IsDefault = iValue
        End Set
    End Property

    Public Overridable Shadows Function ValueDefault() As String
        Dim lValue As Object = MyBase.ValueDefault
        If lValue Is Nothing Then Return ""
        Return lValue.ToString
    End Function

    Public Overridable Shadows Function ValueResolved() As String
        Dim lValue As Object = MyBase.ValueResolved
        If lValue Is Nothing Then Return ""
        Return lValue.ToString
    End Function

    Public Overridable Property AbapValue() As String
        Get
            Return Value
        End Get
        Set(ByVal iValue As String)
            Value = iValue
        End Set
    End Property

    Protected Overrides Function pValueDefault() As Object
        Dim lValue As Object = MyBase.pValueDefault()
        If lValue Is Nothing Then lValue = ValueInitial()
        Return lValue
    End Function

    ''' <summary>The value a property has when nothing else sets it.</summary>
    Protected Overridable Function ValueInitial() As String
        Return ""
    End Function

End Class
