Option Explicit On
Option Strict On

''' <summary>
''' Exception presentation on characteristic cells. It reads as empty whenever the exception's
''' DisplayOnTuple flag is off.
''' </summary>
Friend Class QDpExceptionPresentationOnTuple
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "PresentationOnTuple"				'Name of the property (Used for personalization)

    Public Const Nil As String = ""            'Initial value
    Public Const None As String = "0"
    Public Const Row As String = "1"
    Public Const Column As String = "2"
    Public Const RowColumn As String = "3"

    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaExceptionPresentationOnTuple
        pDisplayText = QDgGlobal.TextPool("499", "Characteristic cells")                  'Characteristic cells
    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="iOwner">Owner of property</param>
    Public Sub New(ByVal iOwner As IQDCollectionEntry)
        ' Unlike most properties here, the owner is typed as IQDCollectionEntry.
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <param name="iPropertyName">Property name of PresentationOnTuple on which the Exception handling will be performed (e.g. "PresentationOnTuple"); mainly required for action restore.</param>
    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    ' if display on tuple is false the presentation on tuple needs to be cleared
    Protected Overrides Property pValue() As Object
        Get
            ' With DisplayOnTuple off, the value reads "", which equals Nil, whatever is
            ' stored.
            Dim eException As QDbException = Nothing
            If TypeOf pOwner Is QDbException Then
                eException = CType(pOwner, QDbException)
                If Not eException Is Nothing AndAlso Not eException.DisplayOnTuple Is Nothing Then
                    If Not eException.DisplayOnTuple.Value Then Return QDpExceptionPresentationOnCells.OnEvaluated
                End If
            End If

            ' A stored "0" (None) also reads as Nil, so None and Nil cannot be told apart
            ' through this getter. The stored value must not be Nothing, because ToString is
            ' called on it.
            If MyBase.pValue.ToString = "0" Then
                Return QDpExceptionPresentationOnTuple.Nil
            Else
                Return MyBase.pValue
            End If

        End Get

        Set(ByVal Value As Object)
            ' Stored unchanged. Switching DisplayOnTuple off overwrites the stored value
            ' through QDpExceptionDisplayOnTuple.
            MyBase.pValue = Value


        End Set
    End Property


  
    ''' <remarks>
    ''' <list type="bullet">
    '''    <item>0 false have to display existing headers. ->zero</item>
    '''    <item>1 true overwrites existing headers ->one</item>
    ''' </list></remarks>
    Public Overrides Property AbapValue() As String
        Get
            Dim eException As QDbException = Nothing
            If TypeOf pOwner Is QDbException Then
                eException = CType(pOwner, QDbException)
                If Not eException Is Nothing AndAlso Not eException.DisplayOnTuple Is Nothing Then
                    ' With DisplayOnTuple off, the back end always receives
                    ' DisplayOnTupleZero, whatever is stored.
                    If Not eException.DisplayOnTuple.Value Then Return QDpException.DisplayOnTupleZero
                End If
            End If
            Return MyBase.AbapValue
        End Get
        Set(ByVal value As String)
            MyBase.AbapValue = value
        End Set
    End Property

End Class
