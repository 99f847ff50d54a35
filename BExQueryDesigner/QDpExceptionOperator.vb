Option Explicit On
Option Strict On

''' <summary>
''' Comparison operator of an exception, offered as a restricted list of eight operators.
''' </summary>
Friend Class QDpExceptionOperator
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "ExceptionOperator"					'Name of the property (Used for personalization)

    Public Const Nil As String = ""						  'Initial value
    Public Const EqualTo As String = "EQ"
    Public Const NotEqualTo As String = "NE"
    Public Const Less As String = "LT"
    Public Const Greater As String = "GT"
    Public Const LessEqual As String = "LE"
    Public Const GreaterEqual As String = "GE"
    Public Const Between As String = "BT"
    Public Const NotBetween As String = "NB"
    ' NOTE 923026 newly added exception options 
    Public Const TopN As String = "TC"
    Public Const BottomN As String = "BC"
    Public Const TopPercent  As String = "TP"
    Public Const BottomPercent As String = "BP"
    Public Const TopSum As String = "TS"
    Public Const BottomSum As String = "BS"
    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        ' Restricted: ValuesAllowed below offers only a fixed subset of MetaOperator.
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaOperator
        pDisplayText = QDgGlobal.TextPool("502", "Operator")					   '"Operator"
    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="iOwner">Owner of property</param>
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <param name="iPropertyName">Property name of ExceptionOperator on which the Exception handling will be performed (e.g. "ExceptionOperator"); mainly required for action restore.</param>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    ''' <summary>List of values allowed.</summary>
    ''' <returns>List of values</returns>
    Public Overrides Function ValuesAllowed() As QDcValue
        ' A new list is built on each call, so the Clear in IsValueAllowed does not affect
        ' lists handed out earlier.
        Dim eChar As QDmOperator = QDmMetaBase.MetaOperator
        Dim eValue As QDcValue = New QDcValue(eChar, QDgGlobal.DisplayClassAndMethod)

        ' Metadata values are loaded before eChar.Values is indexed by key.
        eChar.GetValues(False)
        ' Exactly these eight operators are added, in this order.
        eValue.Add(eChar.Values(QDpExceptionOperator.EqualTo), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.NotEqualTo), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.Greater), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.GreaterEqual), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.Less), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.LessEqual), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.Between), False)
        eValue.Add(eChar.Values(QDpExceptionOperator.NotBetween), False)

        Return eValue
    End Function


End Class
