' Describes a control that shows IQDView nodes under one Root and reports user actions as events:
' double-click, selection change, drag and drop in three stages, and in-place editing from
' before-edit through text change and validation to after-edit. As an ISupportInitialize it takes
' batched setup between BeginInit and EndInit.
Imports System.ComponentModel


''' <exclude />
''' <remarks>
''' Baseclass for all available Controls, as BExQueryDesigner, Treecontrol, Gridcontrol, ValueTypeControl
''' </remarks>
Friend Interface IQDViewControl
    Inherits ISupportInitialize

    Event ItemDoubleClick(ByVal iSender As Object, ByVal iE As EventArgs)
    Event ItemSelectionChanged(ByVal iSender As Object, ByVal iE As EventArgs)
    Event ItemDrag(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
    Event ItemDragOver(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
    Event ItemDragDrop(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)

    Event ItemBeforeEdit(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Event ItemTextChanged(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Event ItemTextValidate(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Event ItemAfterEdit(ByVal iSender As Object, ByVal ie As QDaItemEditEventArgs)

    ''' <summary>
    ''' An untyped ArrayList, so callers must cast its entries.
    ''' </summary>
    Property SelectedViews() As ArrayList
    ReadOnly Property Root() As IQDView
    ReadOnly Property DisplayContext() As QDbDisplayContext

    Function Focused() As Boolean
    Function EnsureVisible(ByVal iViews As QDcView) As Boolean
    Function SelectedViewNodes(ByVal iIsDragDrop As Boolean) As QDcView

End Interface
