' Drives an undo and a redo toolbar drop-down, each a parent bar item whose first child is a list
' of captions with the newest action on top. Clicking a button itself is forwarded as a click on
' list index 0, so both paths raise the same UndoClicked or RedoClicked event. The add, remove and
' clear methods edit the caption lists and enable each button only while its list has entries.
' They do nothing unless all four items were found at construction.
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Friend Class QDbUndoRedoViewer

    Public Shared Empty As New QDbUndoRedoViewer

    Public Event UndoClicked(ByVal iSender As Object, ByVal iE As ListBarItemClickedEventArgs)
    Public Event RedoClicked(ByVal iSender As Object, ByVal iE As ListBarItemClickedEventArgs)

    Private Sub UndoButtonHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mUndoButton.Click
        ' Index 0 is the newest entry, because UndoAdd inserts at the front.
        UndoListHandler(sender, New ListBarItemClickedEventArgs(0))
    End Sub
    Private Sub UndoListHandler(ByVal sender As Object, _
                                ByVal e As EventArgs) Handles mUndoList.Click
        RaiseEvent UndoClicked(sender, e)
    End Sub
    Private Sub RedoButtonHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mRedoButton.Click
        RedoListHandler(sender, New ListBarItemClickedEventArgs(0))
    End Sub
    Private Sub RedoListHandler(ByVal sender As Object, _
                                ByVal e As EventArgs) Handles mRedoList.Click
        RaiseEvent RedoClicked(sender, e)
    End Sub
    Private Sub New()
        mInitialized = False
    End Sub

    Public Sub New(ByVal iUndoButton As QDiParentBarItem, _
                   ByVal iRedoButton As QDiParentBarItem)
        mUndoButton = iUndoButton
        If Not iUndoButton Is Nothing Then
            mUndoList = iUndoButton.Items(0)
        End If
        mRedoButton = iRedoButton
        If Not iRedoButton Is Nothing Then
            mRedoList = iRedoButton.Items(0)
        End If
        ' A single missing item turns off tracking for both undo and redo, not just the side it
        ' belongs to.
        mInitialized = Not (mUndoButton Is Nothing OrElse mUndoList Is Nothing OrElse _
                            mRedoButton Is Nothing OrElse mRedoList Is Nothing)

        'use the icon only in debug mode
        Dim lDisp As Boolean = QDgDebug.IsDebugUser
        ' Non-debug users get hidden, disabled buttons; later add calls may set Enabled to True
        ' but leave Visible unchanged.
        If Not mUndoButton Is Nothing Then
            mUndoButton.Visible = lDisp
            mUndoButton.Enabled = lDisp
        End If
        If Not mRedoButton Is Nothing Then
            mRedoButton.Visible = lDisp
            mRedoButton.Enabled = lDisp
        End If
    End Sub

    Public Sub UndoAdd(ByVal iText As String)
        If mInitialized Then
            Dim lUndo As Collections.Specialized.StringCollection = _
              mUndoList.ChildCaptions
            lUndo.Insert(0, iText)
            mUndoButton.Enabled = True
            ' Keeps at most 20 undo captions: the 21st insert drops the oldest entry from the end.
            ' RedoAdd has no such limit.
            If lUndo.Count > 20 Then
                lUndo.RemoveAt(lUndo.Count - 1)
            End If
        End If
    End Sub
    Public Sub UndoRemove()
        If mInitialized Then
            ' Removes the newest caption. The list must not be empty, since
            ' StringCollection.RemoveAt throws for index 0 on an empty list.
            mUndoList.ChildCaptions.RemoveAt(0)
            mUndoButton.Enabled = (mUndoList.ChildCaptions.Count > 0)
        End If
    End Sub
    Public Sub UndoClear()
        If mInitialized Then
            mUndoList.ChildCaptions.Clear()
            mUndoButton.Enabled = False
        End If
    End Sub

    Public Sub RedoAdd(ByVal iText As String)
        If mInitialized Then
            mRedoList.ChildCaptions.Insert(0, iText)
            mRedoButton.Enabled = True
        End If
    End Sub
    Public Sub RedoRemove()
        If mInitialized Then
            mRedoList.ChildCaptions.RemoveAt(0)
            mRedoButton.Enabled = (mRedoList.ChildCaptions.Count > 0)
        End If
    End Sub
    Public Sub RedoClear()
        If mInitialized Then
            mRedoList.ChildCaptions.Clear()
            mRedoButton.Enabled = False
        End If
    End Sub

    Private WithEvents mUndoButton As QDiParentBarItem
    Private WithEvents mUndoList As ListBarItem
    Private WithEvents mRedoButton As ParentBarItem
    Private WithEvents mRedoList As ListBarItem
    Private mInitialized As Boolean
End Class
