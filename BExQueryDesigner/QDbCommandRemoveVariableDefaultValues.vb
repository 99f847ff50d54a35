Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic
Imports dramevel.bi.et.common.appl


''' --------------------------------------------------------------------------------
''' <summary>
''' Command class for removing default values for variables.
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandRemoveVariableDefaultValues
    Inherits QDbCommandBase
    Private mVariable As QDbVariable

    ''' <summary>
    ''' ExecuteCommand snapshots each variable into pUndoBuffer before clearing it. Undo and
    ''' Redo replay the buffers.
    ''' </summary>
    Protected pUndoBuffer As QDbUndoRedoBuffer
    Protected pRedoBuffer As QDbUndoRedoBuffer


    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        Init("RemoveVariableDefaultValues", QDgConstants.IconId.Delete, "011", "Delete")
    End Sub


    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    ''' <param name="iName">command name</param>
    ''' <param name="iIconId">ID of the associated icon</param>
    ''' <param name="iTextKey">text pool key of the associated text</param>
    ''' <param name="iDefaultText">default text if the text does not exist in the text pool file</param>
    '''--------------------------------------------------------------------------------
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pContextChangedForce = True
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' constructs the command.
    ''' </summary>
    ''' <param name="iApplicationData">The application data.</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' copy constructor
    ''' </summary>
    ''' <param name="iCommand">instance used for copy</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' executes the command.
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lResult As Boolean = True
        Dim lView As QDbViewNode

        ' Without views, only a debug failure is logged and the function ends with the default
        ' False result.
        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
        Else
            For Each lView In CurrentCommandContext.Views
                ' Views that do not hold a variable are logged and skipped, and the remaining
                ' views are still processed.
                If TypeOf lView.ModelObject Is QDbVariable Then
                    mVariable = CType(lView.ModelObject, QDbVariable)
                    ' Only the ranges of the first selection line in the space are cleared. A
                    ' variable without such ranges gets no undo snapshot and is not marked
                    ' changed.
                    If mVariable.SelectionLinesSpace.Count > 0 Then
                        If mVariable.SelectionLinesSpace(0).Ranges.Count > 0 Then
                            ' The snapshot is taken before Clear so undo can restore the
                            ' removed default values.
                            mVariable.ToUndo(pUndoBuffer, Nothing)
                            mVariable.SelectionLinesSpace(0).Ranges.Clear()
                            mVariable.Changed(False) = True
                            mVariable.SelectionLinesSpace(0).Ranges.Selection.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
                        End If
                    End If
                Else
                    Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " typeof ModelObject is notQDbVariable", "")
                End If
            Next
            ' True is returned whenever views exist, even when no variable had default values.
            Return lResult
        End If
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' undoes the command
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Public Overrides Function Undo() As Boolean
        Dim lResult As Boolean
        lResult = pUndoBuffer.RootElement.Undo(pUndoBuffer, pRedoBuffer)
        ' Async commands need the postprocessing that the synchronous path gets elsewhere,
        ' after undo as well as redo.
        If Me.IsAsync Then
            Me.CommandPostprocessing()
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' redoes the command
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Public Overrides Function Redo() As Boolean
        Dim lResult As Boolean

        lResult = pRedoBuffer.RootElement.Redo(pRedoBuffer)
        If Me.IsAsync Then
            Me.CommandPostprocessing()
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iForce">force update</param>
    ''' <remarks>Overrides default behavior</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' The same arguments are passed regardless of context.
        SetVisibility(True, True, iForce)
    End Sub

End Class
