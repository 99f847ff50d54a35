Option Explicit On
Option Strict On

Friend Class QDpExceptionType
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "ExceptionType"					'Name of the property (Used for personalization)

    Public Const Nil As String = ""                           'Initial value
    Public Const Trend As String = "2"
    Public Const Status As String = "1"
    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaExceptionType
        pDisplayText = QDgGlobal.TextPool("503", "Type of exception")
    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="iOwner">Owner of property</param>
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <param name="iPropertyName">Property name of ExceptionType on which the Exception handling will be performed (e.g. "ExceptionType"); mainly required for action restore.</param>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

  Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get
        Set(ByVal Value As String)
          
                ' A back-end "0" is assigned through Value as Nil. Other codes go through
                ' AbapValue, for example "1" for Status and "2" for Trend.
                If Value = "0" Then
                    MyBase.Value = QDpExceptionType.Nil
                Else
                    MyBase.AbapValue = Value
                End If

        End Set
    End Property

End Class
