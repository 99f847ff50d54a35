' Applies an exception-value selection, identified by the string in Key, to the QDbException shown
' in each view of the current command context through SelectExceptionValue, then marks each
' exception as changed. Callers set Key before execution. The loop clears it, so a repeated run
' passes Nothing unless Key is assigned again.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


Friend Class QDbCommandSelectExceptionValue
    Inherits QDbCommandBase

    ''' <summary>
    ''' Holds the value key from the caller's assignment until ExecuteCommand uses it. Both
    ''' constructors start it as Nothing.
    ''' </summary>
    Private mKey As String

    Public Property Key() As String
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
            mKey = Value
        End Set
    End Property

#Region "Constructors"


    Protected Overrides Sub Init()
        Init("SelectExceptionValue", QDgConstants.IconId.Nil, "505", "Select exception alert")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        ' Only pContextChangedForce is set here. The undo, changing and context-dependence flags
        ' keep their base values.
        pContextChangedForce = True
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        mKey = Nothing
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        mKey = Nothing
    End Sub
#End Region

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim ok As Boolean = True
        Dim iException As QDbException = Nothing
        ' With no views, a debug failure is logged and False is returned.
        If Me.CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If
        For Each view As QDbViewNode In Me.CurrentCommandContext.Views
            ' Every view must hold a QDbException, otherwise CType throws.
            iException = CType(view.ModelObject, QDbException)
            iException.SelectExceptionValue(Key)
            ' Key is consumed by the first view. Any later views are passed Nothing.
            Key = Nothing
            ' Each exception is flagged as changed even when it received Nothing as its key.
            iException.Changed(False) = True
        Next
        ' ok is never set to False, so with views present the result is True unless a cast or call
        ' throws.
        Return ok
    End Function

End Class
