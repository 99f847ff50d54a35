Option Explicit On
Option Strict On

''' <summary>
''' Boolean flag of an exception. Switching it off resets the exception's PresentationOnTuple.
''' </summary>
Friend Class QDpExceptionDisplayOnTuple
	Inherits QDpBoolean
	Private Const cPropertyName As String = "DisplayOnTuple"


       ''' <summary>Constructor</summary>
       ''' <param name="iOwner">Owner of property</param>
       Public Sub New(ByVal iOwner As IQDNamedObject)
           MyBase.New(iOwner, cPropertyName)
       End Sub

       ''' <param name="iPropertyName">Property name of ExceptionDisplayOnTuple on which the Exception handling will be performed (e.g. "ExceptionDisplayOnTuple"); mainly required for action restore.</param>
       Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
           MyBase.New(iOwner, iPropertyName)
       End Sub

       Protected Overrides Property pValue() As Object
           Get
               Return MyBase.pValue
           End Get
           Set(ByVal Value As Object)
               Dim eException As QDbException = Nothing
               ' The value is stored before the side effect below runs.
               MyBase.pValue = Value

               '	If value is false clear the presentation on tuple
               If CBool(Value) = False Then
                   If TypeOf pOwner Is QDbException Then
                       eException = CType(pOwner, QDbException)
                       If Not eException Is Nothing Then
                           ' OnEvaluated is "", the same value as
                           ' QDpExceptionPresentationOnTuple.Nil.
                           If Not eException.PresentationOnTuple Is Nothing Then eException.PresentationOnTuple.Value = QDpExceptionPresentationOnCells.OnEvaluated
                       End If
                   End If
               End If

           End Set
       End Property

       ''' <summary>Property setter and getter for the Exception DisplayOnTuple:
       ''' 0 false display within an existing header</summary>
       Public Overrides Property AbapValue() As String
           Get

               Return MyBase.AbapValue

           End Get
           Set(ByVal Value As String)

               ' "" and "0" become a single space. "1", "2" and "3", the codes
               ' QDpExceptionPresentationOnTuple uses for Row, Column and RowColumn, become "X".
               ' Any other value is kept.
               Select Case Value
                   Case ""
                       MyBase.AbapValue = " "
                   Case "0"
                       MyBase.AbapValue = " "
                   Case "1"
                       MyBase.AbapValue = "X"
                   Case "2"
                       MyBase.AbapValue = "X"
                   Case "3"
                       MyBase.AbapValue = "X"
                   Case Else
                       MyBase.AbapValue = Value
               End Select

           End Set
       End Property

   End Class
