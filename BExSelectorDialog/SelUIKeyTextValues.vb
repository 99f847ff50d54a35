' Key/text values stored under each value's own Key. Reading an absent key returns Nothing instead
' of throwing, while Add throws ArgumentException on a duplicate key.
Imports System.Collections

''' <summary>
''' Summary of SelUIKeyTextValues.
''' </summary>
Friend Class SelUIKeyTextValues
    Inherits DictionaryBase

    Public Sub Add(ByVal pValue As ISelUIKeyTextValue)
        Me.Dictionary.Add(pValue.Key, pValue)
    End Sub

    Public Default Property Item(ByVal pKey As String) As ISelUIKeyTextValue
        Get
            If Me.Dictionary.Contains(pKey) Then
                Return CType(Me.Dictionary.Item(pKey), ISelUIKeyTextValue)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ISelUIKeyTextValue)
            ' Adds or replaces the entry under the given key, which need not equal the value's own
            ' Key.
            Me.Dictionary.Item(pKey) = Value
        End Set
    End Property
End Class
