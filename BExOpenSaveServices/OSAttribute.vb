' Immutable search attribute made of a key, a display text and a value type, fixed by the only
' public constructor. Instances serve directly as combo box items, so ToString decides what a user
' sees.
Option Strict On
Option Explicit On

Friend Class OSAttribute
    Private mKey As String
    Private mText As String
    Private mValueType As OSSearchAttrType

    Public Sub New(ByVal pKey As String, ByVal pText As String, ByVal pType As OSSearchAttrType)
        mKey = pKey
        mText = pText
        mValueType = pType
    End Sub

    Private Sub New()

    End Sub

#Region "Public Members"

    Public ReadOnly Property Key() As String
        Get
            Return mKey
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property

    Public ReadOnly Property ValueType() As OSSearchAttrType
        Get
            Return mValueType
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' VB string comparison treats Nothing as empty, so an attribute whose text is Nothing or
        ' "" shows its key instead.
        If mText <> String.Empty Then
            Return mText
        Else
            Return mKey
        End If
    End Function

    ''' <summary>
    ''' A default indexed property, so a(b) compares two attributes field by field; this is value
    ''' equality, whereas SelectAttribute in OSCtrlSearchOption matches by reference.
    ''' </summary>
    Default Public ReadOnly Property IsEqual(ByVal piOther As OSAttribute) As Boolean
        Get
            If piOther Is Nothing Then Return False
            If Key <> piOther.Key Then Return False
            If Text <> piOther.Text Then Return False
            If ValueType <> piOther.ValueType Then Return False
            Return True
        End Get
    End Property
#End Region
End Class
