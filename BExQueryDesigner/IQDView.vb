' Represents one node of a tree display, bound to the model object it shows, to a parent and a
' previous sibling, and to the control that redraws it. Display state lives on the view and is set
' either directly or through the OnNextRefresh flags, which defer expanding, focusing and editing
' until the next redisplay. Children are attached either as existing views or built from text,
' icon and model object, and BeginInit and EndInit bracket batches of such changes.
Imports System.ComponentModel


''' <exclude />
''' <remarks>
''' This is the object that holds all Information about the Displayed Node.
''' Part of the TreeView.
''' </remarks>
Friend Interface IQDView
    Inherits IDisposable, IQDCollectionEntry, IQDDebugSupport

    Event RedisplayNecessary(ByVal iSource As Object, ByVal iChangeDetail As QDaChangeDetailEventArgs)

    Property ModelObject As IQDDisplayable

    Sub ChangeModelObject(ByVal iModelObject As IQDDisplayable, ByVal iInheritSettings As Boolean)
    Property Text As String
    Property Name As String

    Property IconId As Integer
    Property Message As QDbMessage
    Property DisplayContext As QDbDisplayContext

    Property Expanded As Boolean


    Property ExpandOnNextRefresh As Boolean
    Property FocusOnNextRefresh As Boolean
    Property EditOnNextRefresh As Boolean
    Property Bold As Boolean

    ' vorläufige Options
    Property IsHidden As Boolean

    Property IsInactive As Boolean


    Property IsInClipboard As Boolean

    Property [ReadOnly] As Boolean

    ReadOnly Property IsDisposed As Boolean

    ReadOnly Property Parent As IQDView
    ReadOnly Property Previous As IQDView
    ReadOnly Property RedisplayControl As IQDViewControl

    Sub Redisplay()
    Sub RedisplayForwardEvents(ByVal iDisplayable As IQDDisplayable)
    Sub RedisplayClearEvents(ByVal iDisplayable As IQDDisplayable)
    ' InBeginUpdate, InEndUpdate
    Sub BeginInit()
    Sub EndInit()

    ''' <summary>
    ''' TextEditStart and TextEditEnd are meant to bracket one in-place text edit as a pair.
    ''' </summary>
    Sub TextEditStart()
    Sub TextEditEnd()

    ''' <summary>
    ''' An iPosition of -1, the default, is the sentinel for no explicit position; the overload
    ''' below also returns the new view.
    ''' </summary>
    Sub Add(ByVal iView As IQDView, Optional ByVal iPosition As Integer = -1)
    ''' <summary>
    ''' iSuppressRefresh lets a caller add several children without redrawing after each one.
    ''' </summary>
    Function Add(ByVal iText As String, ByVal iIconId As Integer, ByVal iBold As Boolean, ByVal iExpanded As Boolean, _
                 ByVal iExpander As Boolean, ByVal iDisplayContext As QDbDisplayContext, _
                 ByVal iModelObject As IQDDisplayable, ByVal iSuppressRefresh As Boolean, _
                 Optional ByVal iAlternateInstanceId As String = "", Optional ByVal iPosition As Integer = -1) As IQDView

    'zum Löschen der Tree-Knoten eines ModelObject müssen alle abhängigen Knoten bekannt sein.
    Function Deps() As IList

    ' Wenn nur eine Auswahl vorliegt
    Function CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext) As Boolean
    Function PopupMenu(ByVal iCommandContext As QDbCommandContext) As QDePopupMenu

    ' for Undo
    Sub PrepareUndo()

End Interface
