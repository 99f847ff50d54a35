' Two commands that edit exception objects: each walks the views of the current command context,
' casts each view's model object to QDbException, adds a new exception value or a cell restriction
' to it, and flags it as changed. Execute in QDbCommandBase calls ExecuteCommand between
' BeforeCommandExecute and AfterCommandExecute and keeps the returned Boolean as ExecutionResult.
' Both classes set the context-changed flag after the base Init, because the base Init resets it
' to False.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.common.appl

''' <summary>
''' Handles add a ExceptionValue command
''' </summary>
Friend Class QDbCommandAddExceptionValue
    Inherits QDbCommandBase
#Region "Initialization and Disposal"
    ''' <summary>
    '''     Part 1 of object constructor - to be replaced by subclasses
    ''' </summary>
    Protected Overrides Sub Init()
        ' The text key and default text are resolved through QDgGlobal.TextPool in the base Init
        ' and become the button text, the menu text and the tooltip.
        Init("AddExceptionValue", QDgConstants.IconId.Nil, "464", "Transfer")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>
    ''' Builds a temporary instance from another command. It takes over that command's context
    ''' object and is not marked as shared, so the assertion in Execute passes.
    ''' </summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region "Execution"
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim result As Boolean = True
        Dim currentException As QDbException = Nothing
        If Not Me.CurrentCommandContext.Views Is Nothing Then
            For Each view As QDbViewNode In Me.CurrentCommandContext.Views
                ' CType throws InvalidCastException if a view's model object is not a
                ' QDbException, which ends the loop with earlier views already modified.
                currentException = CType(view.ModelObject, QDbException)
                currentException.AddExceptionValue()
                currentException.Changed(False) = True
            Next
            ' result is never set to False, so once a views collection exists the command reports
            ' success, even when that collection is empty.
            Return result
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If
    End Function
#End Region
End Class
'QDbCommandAddExceptionValue

''' <summary>
''' Handles add a ExceptionRestriction command
''' </summary>
Friend Class QDbCommandAddExceptionRestriction
    Inherits QDbCommandBase


#Region "Initialization and Disposal"
    ''' <summary>
    '''     Part 1 of object constructor - to be replaced by subclasses
    ''' </summary>
    Protected Overrides Sub Init()
        Init("AddExceptionRestriction", QDgConstants.IconId.Nil, "464", "Transfer")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region

#Region "Execution"
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim result As Boolean = True
        Dim currentException As QDbException = Nothing
        If Not Me.CurrentCommandContext.Views Is Nothing Then
            For Each view As QDbViewNode In Me.CurrentCommandContext.Views
                currentException = CType(view.ModelObject, QDbException)
                ' Same loop as in QDbCommandAddExceptionValue, except that AddCellRestriction is
                ' called on each exception.
                currentException.AddCellRestriction()
                currentException.Changed(False) = True
            Next
            Return result
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If
    End Function
#End Region
End Class
'QDbCommandAddExceptionRestriction
