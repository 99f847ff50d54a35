' Applies a condition-line selection, identified by the string in Key, to the QDbCondition shown
' in each view of the current command context, then marks each condition as changed. Callers set
' Key before execution. The loop clears it, so a later run passes Nothing unless Key is assigned
' again.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


Friend Class QDbCommandSelectConditionLine
    Inherits QDbCommandBase

    ''' <summary>
    ''' Holds the selection key between assignment by the caller and its use in ExecuteCommand. Both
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
        Init("SelectConditionLine", QDgConstants.IconId.Nil, "465", "Select Condition Line")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        ' Only pContextChangedForce is set here. The undo, changing and context-dependence flags
        ' keep whatever the base Init gives them.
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
        Dim iCondition As QDbCondition = Nothing
        ' With no views, a debug failure is logged and False is returned.
        If Me.CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If
        For Each view As QDbViewNode In Me.CurrentCommandContext.Views
            ' Every view must hold a QDbCondition, otherwise CType throws.
            iCondition = CType(view.ModelObject, QDbCondition)
            iCondition.SelectConditionLine(Key)
            ' Key is consumed by the first view. Any later views are passed Nothing.
            Key = Nothing
            ' Each condition is flagged as changed even when it received Nothing as its key.
            iCondition.Changed(False) = True
        Next
        ' ok is never set to False, so once views exist the result is True unless a cast or call
        ' throws.
        Return ok
    End Function

End Class
