' A combo box that can be switched into a read-only mode in which the user cannot change its
' selection. Setting ReadOnly to True records the current index, draw mode and back color, then
' switches to fixed owner drawing on a control-colored background. Setting it to False restores
' the saved draw mode and color. While read-only, both selection-change overrides force the
' selection back to the recorded index, and OnDrawItem paints the items itself.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Drawing

#End Region

Partial Friend Class QDuComboBox
    Inherits ComboBox

    ''' <summary>
    ''' Index the selection is pinned to while read-only; it is not cleared when read-only is turned
    ''' off.
    ''' </summary>
    Private mFixSelectionIndex As Integer
    Private mReadOnly As Boolean = False

    Private mDrawModeOld As DrawMode = DrawMode.Normal
    Private mBackColor As Color

    Private ReadOnly mcBackGroundColor As Color = SystemColors.Control
    Private ReadOnly mcHighlightColor As Color = SystemColors.Highlight
    Private ReadOnly mcHighlightTextColor As Color = SystemColors.HighlightText

    Public Property [ReadOnly]() As Boolean
        Get
            Return mReadOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Acting only on a real change stops a second True from overwriting the saved draw
            ' mode and color with the read-only ones.
            If (mReadOnly <> Value) Then
                mReadOnly = Value
                If mReadOnly Then
                    mFixSelectionIndex = MyBase.SelectedIndex
                    mDrawModeOld = MyBase.DrawMode
                    MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
                    mBackColor = MyBase.BackColor
                    MyBase.BackColor = mcBackGroundColor
                Else
                    MyBase.DrawMode = mDrawModeOld
                    MyBase.BackColor = mBackColor
                End If
            End If
        End Set
    End Property

    Protected Overrides Sub OnSelectedItemChanged(ByVal e As System.EventArgs)
        If (mReadOnly) Then
            ' The base handler is skipped, so SelectedIndexChanged subscribers are not notified
            ' while read-only.
            MyBase.SelectedIndex = mFixSelectionIndex
        Else
            MyBase.OnSelectedItemChanged(e)
        End If
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        If (mReadOnly) Then
            MyBase.SelectedIndex = mFixSelectionIndex
        Else
            MyBase.OnSelectedIndexChanged(e)
        End If
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim brush As Brush
        Dim brushBackground As Brush

        If (mReadOnly) Then
            ' If index is less than Zero, disable painting. 
            If (e.Index < 0) Then
                ' A negative index means there is no item to draw, so the pinned selection becomes
                ' -1 and later changes snap back to no selection.
                mFixSelectionIndex = -1
            Else
                ' Status: Focus or Selected
                If ((e.State And DrawItemState.Selected) <> 0 OrElse (e.State And DrawItemState.Focus) <> 0) Then
                    ' Among selected or focused items, only the pinned one is painted here, in
                    ' highlight colors; with index 2 pinned, a highlighted item 4 is not painted
                    ' by this branch.
                    If (e.Index = mFixSelectionIndex) Then
                        ' Set the brush based on if item is selected
                        brush = New SolidBrush(mcHighlightTextColor)
                        brushBackground = New SolidBrush(mcHighlightColor)

                        ' Paint the background color of item
                        e.Graphics.FillRectangle(brushBackground, e.Bounds)

                        e.Graphics.DrawString(Items.Item(e.Index).ToString(), e.Font, brush, e.Bounds)

                        ' Dispose the brush
                        brush.Dispose()
                        brushBackground.Dispose()
                    End If
                ElseIf (e.Index <> mFixSelectionIndex) OrElse ((e.State And DrawItemState.ComboBoxEdit) <> 0) Then
                    ' Set the brush based on if item is selected
                    brush = New SolidBrush(e.ForeColor)
                    ' Unselected items other than the pinned one, and the edit area, get normal
                    ' text on the control background.
                    brushBackground = New SolidBrush(mcBackGroundColor)

                    ' Paint the background color of item
                    e.Graphics.FillRectangle(brushBackground, e.Bounds)

                    e.Graphics.DrawString(Items.Item(e.Index).ToString(), e.Font, brush, e.Bounds)

                    ' Dispose the brush
                    brush.Dispose()
                    brushBackground.Dispose()
                End If

            End If
        End If ' (mReadOnly) 
        ' The base is called in every case, so DrawItem handlers still run after this painting.
        MyBase.OnDrawItem(e)
    End Sub

End Class
