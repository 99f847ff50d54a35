Option Strict On
Option Explicit On

Friend Class QDaDragDropEventArgs
    Inherits QDaEventArgs

    ' In DragStarted, we send the source views;
    ' in DragDrop, we set the source data elements (in the order the were sorted in the tree,
    ' not necessarily in the order the views were sorted on in the Bex tree).
    Public Sources As QDcView
    Public Target As IQDView

    Public Button As MouseButtons
    Public KeyState As Int32
    ' effect of drag-drop (really dropped)
    Public DragDropEffect As System.Windows.Forms.DragDropEffects
    ' position, in which view should be dropped
    Public DropPosition As QDeRelativePositions
    ' positions in which view can be dropped
    Public AllowedDropPositions As QDeRelativePositions
    ' possible effects of drag-drop
    Public AllowedDragDropEffects As System.Windows.Forms.DragDropEffects
    ' target, if drop is allowed elsewhere
    Public AlternateTarget As IQDView


    ''' <summary>
    ''' Resets every field to its neutral value. Constructors call this first and then set only
    ''' their own arguments.
    ''' </summary>
    Private Sub Init()
        Sources = Nothing
        Target = Nothing
        Button = MouseButtons.None
        KeyState = 0
        DragDropEffect = System.Windows.Forms.DragDropEffects.None
        DropPosition = QDeRelativePositions.Nil
        AllowedDropPositions = QDeRelativePositions.Nil
        AllowedDragDropEffects = System.Windows.Forms.DragDropEffects.None
        AlternateTarget = Nothing
    End Sub

    ''' <summary>
    ''' Used when a drag starts, with source views and mouse button.
    ''' </summary>
    Public Sub New(ByVal iSources As QDcView, ByVal iButton As MouseButtons)
        MyBase.New()
        Init()
        Sources = iSources
        Button = iButton
    End Sub 'New

    Public Sub New(ByVal iTarget As IQDView)
        MyBase.New()
        Init()
        Target = iTarget
    End Sub 'New

    ''' <summary>
    ''' Used when a drop position on a target is known.
    ''' </summary>
    Public Sub New(ByVal iTarget As IQDView, ByVal iDropPosition As QDeRelativePositions)
        MyBase.New()
        Init()
        Target = iTarget
        DropPosition = iDropPosition
    End Sub 'New
End Class 'QDaDragDropEventArgs
