' User control that keeps a month calendar centered in a group frame and reports its chosen date.
' SelectedDates returns a new Collection holding only the calendar's SelectionStart, whatever the
' selection length. Dragging over the calendar always shows the move effect. A drop raises
' ItemsDragDropped without reading the dropped data.
Option Strict Off
Public Class SelUICtrlCalendarView
    Inherits System.Windows.Forms.UserControl

    Public Event ItemsDragDropped()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public ReadOnly Property SelectedDates() As Collection
        Get
            Dim lCollection As New Collection
            With Me
                lCollection.Add(Me.mCalendar.SelectionStart)
            End With
            Return lCollection
        End Get
    End Property

    Private Sub gbFrame_Resize(ByVal iSender As Object, ByVal iEvents As EventArgs) Handles gbFrame.Resize

        Dim lCtrl As Control = Me.gbFrame
        ' Centering example: a frame height of 200 and a calendar height of 160 give a Top of 20.
        Me.mCalendar.Top = Convert.ToInt16((lCtrl.Height - Me.mCalendar.Height) / 2)
        Me.mCalendar.Left = Convert.ToInt16((lCtrl.Width - Me.mCalendar.Width) / 2)
    End Sub

    Private Sub mCalendar_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles mCalendar.DragDrop
        RaiseEvent ItemsDragDropped()
    End Sub

    Private Sub mCalendar_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles mCalendar.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

End Class
