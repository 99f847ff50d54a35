' Applies a set of property changes to every element in the command context and keeps per-element
' snapshots so the change can be undone and redone. Each buffer maps an element to a table that
' maps a property name to its QDhPropertyUndo. ExecuteCommand starts both buffers empty and fills
' the undo buffer while applying the changes. Undo and Redo call FromUndo with the two buffers in
' opposite roles, so each step snapshots the current state into the other buffer before restoring.
' Both expect the context to hold the same elements it held at execution.
Imports dramevel.bi.et.common.appl

Friend Class QDbCommandPropertyChange
    Inherits QDbCommandBase

    Private mUndoBuffer As Hashtable
    Private mRedoBuffer As Hashtable

    Private mProperties As Object()
    Private mMessages As Object()

    Protected Overrides Sub Init()
        Me.Init("PropertyChange", QDgConstants.IconId.Properties, "", "PropertyChange")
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


    Public Property Properties() As Object()
        Get
            Return Me.mProperties
        End Get
        Set(ByVal Value As Object())
            Me.mProperties = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only the first entry, so it fails when no array is set. The setter replaces
    ''' the whole array with a one-element array holding the value.
    ''' </summary>
    Public Property [Property]() As QDpPropertyMulti
        Get
            Return CType(Me.mProperties(0), QDpPropertyMulti)
        End Get
        Set(ByVal Value As QDpPropertyMulti)
            Me.mProperties = New Object(0) {}
            Me.mProperties(0) = Value
        End Set
    End Property

    Public Property Messages() As Object()
        Get
            Return mMessages
        End Get
        Set(ByVal Value As Object())
            Me.mMessages = Value
        End Set
    End Property

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lCommandExecuted As Boolean = False
        Me.mUndoBuffer = New Hashtable
        Me.mRedoBuffer = New Hashtable
        lCommandExecuted = Me.UpdateProperties(Me.mUndoBuffer)
        Return lCommandExecuted
    End Function


    Public Overrides Function Undo() As Boolean
        Me.FromUndo(Me.mUndoBuffer, Me.mRedoBuffer)
        Return True
    End Function

    Public Overrides Function Redo() As Boolean
        Me.FromUndo(Me.mRedoBuffer, Me.mUndoBuffer)
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the context has at least one view and every view holds a QDbElement.
    ''' An empty context leaves the default False, and the first non-element view ends the loop with
    ''' False.
    ''' </summary>
    Private Function UpdateProperties(ByVal iUndoBuffer As Hashtable) As Boolean
        Dim lView As IQDView
        Dim lRetval As Boolean

        For Each lView In Me.CurrentCommandContext.Views
            If TypeOf lView.ModelObject Is QDbElement Then
                Dim lDbElement As QDbElement = CType(lView.ModelObject, QDbElement)
                Dim lUndoElement As Hashtable = New Hashtable
                For Each lProperty As QDpPropertyMulti In Me.mProperties
                    ' The snapshot is taken before PropertyChange runs, so the undo buffer holds
                    ' the prior state.
                    Dim lCurrentProperty As QDpPropertyBase = CType(lProperty.PropertyGet(lDbElement), QDpPropertyBase)
                    Dim lUndoItem As QDhPropertyUndo = lCurrentProperty.ToUndo
                    ' Hashtable.Add throws ArgumentException on a duplicate key. Two properties
                    ' with the same undo name fail here, and two views sharing one element fail at
                    ' the element-level Add below.
                    lUndoElement.Add(lUndoItem.Name, lUndoItem)
                    If lProperty.PropertyChange(lDbElement) Then
                        lDbElement.Changed = True
                    End If
                    If QDgCapabilities.IsPropertyPrio_New() AndAlso TypeOf lCurrentProperty Is IQDPropertyPrio AndAlso TypeOf (lCurrentProperty.pOwner) Is IQDStructureMember Then
                        Me.CurrentQuery.PrioChanged(CType(lCurrentProperty, IQDPropertyPrio))
                    End If

                    Dim lMessage As QDbMessage = Nothing
                    ' Clearing the message first and then assigning each message in turn leaves
                    ' the last message on the property, or Nothing when there are no messages.
                    lCurrentProperty.Message = Nothing
                    For Each lMessage In lProperty.Messages
                        lCurrentProperty.Message = lMessage
                    Next
                Next
                iUndoBuffer.Add(lDbElement, lUndoElement)
                lRetval = True
            Else
                lRetval = False
                Exit For
            End If
        Next
        Return lRetval
    End Function

    Private Function GetSingleUndo(ByVal iUndoBuffer As Hashtable, ByVal iElement As QDbElement, ByVal iPropertyName As String) As QDhPropertyUndo
        ' If the element has no entry in the buffer, Item returns Nothing and the lookup on the
        ' next line throws.
        Dim lElementList As Hashtable = CType(iUndoBuffer.Item(iElement), Hashtable)
        Return CType(lElementList(iPropertyName), QDhPropertyUndo)
    End Function

    ''' <summary>
    ''' Example: a value changed from A to B leaves A in the undo buffer. Undo stores B in the redo
    ''' buffer and restores A. Redo then stores A back into the undo buffer and restores B.
    ''' </summary>
    Private Sub FromUndo(ByVal iUndoBuffer As Hashtable, ByVal iRedoBuffer As Hashtable)
        iRedoBuffer.Clear()
        For Each lView As IQDView In Me.CurrentCommandContext.Views
            Log.Debug.Assert(TypeOf lView.ModelObject Is QDbElement, QDgGlobal.DisplayClassAndMethod & "- wrong object type detected")
            Dim lDbElement As QDbElement = CType(lView.ModelObject, QDbElement)
            Dim lSingleProperyUndos As Hashtable = New Hashtable
            For Each lProperty As QDpPropertyMulti In Me.mProperties
                Dim lCurrentProperty As QDpPropertyBase = CType(lProperty.PropertyGet(lDbElement), QDpPropertyBase)
                Dim lUndoItem As QDhPropertyUndo = lCurrentProperty.ToUndo
                lSingleProperyUndos.Add(lUndoItem.Name, lUndoItem)
                lCurrentProperty.FromUndo(Me.GetSingleUndo(iUndoBuffer, lDbElement, lCurrentProperty.Name))
            Next
            iRedoBuffer.Add(lDbElement, lSingleProperyUndos)
        Next
        MainWindow.EnsureVisible(Me.CurrentCommandContext.Views)
    End Sub


    Public Overrides Function Clone(ByVal iCommandContext As QDbCommandContext) As QDbCommandBase
        Dim lClone As QDbCommandPropertyChange = CType(MyBase.Clone(iCommandContext), QDbCommandPropertyChange)
        Me.mProperties = Nothing

        Return lClone
    End Function

    Public Sub ForceExecution(ByVal iForce As Boolean)
        Me.pIsForcingExecution = iForce
    End Sub
End Class
