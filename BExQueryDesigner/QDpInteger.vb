' Integer-typed wrapper over the generic property base. It converts the stored object to Integer
' on read, turns AbapValue text into an integer on write, and can give the AbapValue zero-padded
' to a fixed width. A shared regex helper tests whether text is a signed whole number.
Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

Class QDpInteger
    Inherits QDpPropertyBase

#Region " Constructors "
    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " Accessors "
    Public Shadows Property Value() As Integer
        Get
            Dim lResult As Integer = 0
            ' If CInt cannot convert the stored value, e.g. "abc", the value is replaced by 0 and
            ' Message is cleared, so the next read finds 0.
            Try
                lResult = CInt(MyBase.Value)
            Catch e As Exception
                MyBase.Value = 0
                lResult = 0
                Message = Nothing
            End Try
            Return lResult
        End Get
        Set(ByVal Value As Integer)
            MyBase.Value = Value
        End Set
    End Property

    Public Shadows Function ValueDefault() As Integer
        Return CInt(MyBase.ValueDefault)
    End Function

    Public Shadows Function ValueResolved() As Integer
        Return CInt(MyBase.ValueResolved)
    End Function
#End Region

#Region " Value handling "
    Public Overloads Overridable Property AbapValue() As String
        Get
            Dim lResult As String
            If IsDefault Then
                lResult = ""
            Else
                lResult = Value.ToString()
            End If
            Return lResult
        End Get
        Set(ByVal Value As String)
            'NullCheck
            If QDgGlobal.Normalize(Value) = "" Then
                MyBase.Value = Nothing
            Else
                ' Val reads the leading number and ignores the rest, then CInt rounds: "12abc"
                ' gives 12, "abc" gives 0 and "3.6" gives 4.
                MyBase.Value = CInt(Val(Value))
            End If
        End Set
    End Property

    Public Overloads ReadOnly Property AbapValue(ByVal iNumDigits As Integer) As String
        Get
            ' Pads with zeros on the left; e.g. value 7 with 3 digits gives "007", and a default
            ' value gives "000".
            Return Me.AbapValue.PadLeft(iNumDigits, CChar("0"))
        End Get
    End Property
#End Region

#Region " IsInteger "
    Public Shared Function IsInteger(ByVal iValue As String) As Boolean
        ' Matches an optional sign followed by digits only: "+12" and "-3" pass, while "1.5" and
        ' "" fail. Length is not limited, so a match can still exceed Integer range.
        Dim lRegex As Regex = New Regex("^[-+]?\d+$")
        Dim lmatch As Match = lRegex.Match(iValue)
        Return lmatch.Success
    End Function

#End Region

End Class
