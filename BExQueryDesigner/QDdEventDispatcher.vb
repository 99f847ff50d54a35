' Lets designer-placed components opt in through a DispatchEvents extender property, then
' re-raises their item, tree, menu and command events as this component's own events, so one
' subscriber can listen to many sources. Setting the property to True calls Register, which
' records the component in mDispatchControls and attaches the private handlers that fit its type;
' setting it to False detaches the same set. Every handler asks Forward before re-raising, and
' Forward fails while this instance is disposing, while it is in design mode, or while the shared
' suppress counter is above zero. Because that counter is Shared, one SuppressDispath call
' silences every instance until a matching EnableDispatch call. Before raising, each handler runs
' the sender through EventSender, so a set ReplaceSender stands in for the originating control.
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus

<ProvideProperty("DispatchEvents",GetType(Component))> Friend Class QDdEventDispatcher 
    Inherits System.ComponentModel.Component
    Implements IExtenderProvider
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Chains to the parameterless constructor first, so InitializeComponent and the instance
    ''' numbering in OnNew run, and only then joins the container, so disposing the container also
    ''' disposes this dispatcher.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent and gives this instance the next value of the shared
        ' instance counter.
        OnNew()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Raised before the owned components are disposed, so any event they fire while
            ' tearing down is dropped by Forward; the handlers that Register attached stay in
            ' place, and this flag is what stops forwarding from here on.
            mIsDisposing = True

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The flag is set only when disposing is True, so a finalizer-style call with False leaves
        ' forwarding enabled.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

#Region " Eventweiterleitung "
    '-------------------------------------------------------------------------------------------------------------
    'Eventweiterleitung
    '-------------------------------------------------------------------------------------------------------------
    Public Shared Sub SuppressDispath()
        ' A negative count is reset to zero before incrementing, so each call always ends with at
        ' least 1 and suppression takes effect immediately.
        If msSuppressCount < 0 Then
            msSuppressCount = 0
        End If
        ' Calls nest: two SuppressDispath calls give 2, the first EnableDispatch leaves 1 and
        ' still suppresses, and only the second reopens forwarding at 0.
        msSuppressCount += 1
    End Sub

    Public Shared Sub EnableDispatch()
        ' Pairs with SuppressDispath; an unmatched call from 0 would give -1.
        msSuppressCount -= 1

        ' Clamping at zero keeps extra EnableDispatch calls from building a credit, so a later
        ' single SuppressDispath still brings the count to 1 and suppresses.
        If msSuppressCount < 0 Then
            msSuppressCount = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears every nesting level at once, whatever the count was, for all instances.
    ''' </summary>
    Public Shared Sub EnableDispatchForce()
        msSuppressCount = 0
    End Sub
    Public Shared Sub EnableDispatchForceBegin()
        ' Saves the count in one shared slot before clearing it, so it must be paired with
        ' EnableDispatchForceEnd; a second Begin before the End overwrites the saved value.
        msSuppressCountStorage = msSuppressCount
        EnableDispatchForce()
    End Sub

    Public Shared Sub EnableDispatchForceEnd()
        ' Puts back the saved count and discards any Suppress or Enable calls made in between:
        ' with 1 saved and two SuppressDispath calls since Begin, the count goes from 2 back to 1.
        msSuppressCount = msSuppressCountStorage
    End Sub

    'Eventdef Definitions    
    'Definitions for Events
    Public Event ItemDoubleClick(ByVal iSender As Object, ByVal iE As System.EventArgs)
    Public Event ItemSelectionChanged(ByVal iSender As Object, ByVal iE As System.EventArgs)
    Public Event ItemDrag(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
    Public Event ItemDragOver(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
    Public Event ItemDragDrop(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
    Public Event ItemBeforeEdit(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Public Event ItemTextChanged(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Public Event ItemTextValidate(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
    Public Event ItemAfterEdit(ByVal iSender As Object, ByVal ie As QDaItemEditEventArgs)
    ''' <summary>
    ''' AfterExpand and AfterCollapse reach this dispatcher only from tree components and nested
    ''' dispatchers, because grid and IQDViewControl registration does not attach them.
    ''' </summary>
    Public Event AfterExpand(ByVal iSender As Object, ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
    Public Event AfterCollapse(ByVal iSender As Object, ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
    ''' <summary>
    ''' Fed by a MainFrameBarManager's ItemClicked or by a nested dispatcher, and filtered by the
    ''' bar item's own EvaluateClick in MenuItemClickedHandler.
    ''' </summary>
    Public Event MenuItemClicked(ByVal iSender As Object, ByVal iE As BarItemClickedEventArgs)
    ''' <summary>
    ''' Carries the command object itself as the event argument; fed by assistants, taskbars and
    ''' nested dispatchers.
    ''' </summary>
    Public Event ExecuteCommand(ByVal iSender As Object, ByVal iE As QDbCommandBase)

    'Forwards the Events
    Private Function Forward() As Boolean
        ' The gate shared by every handler: Or evaluates all three parts, and DesignMode comes
        ' from this component's site, so nothing is re-raised while a form is open in the
        ' designer.
        Return Not(mIsDisposing Or msSuppressCount > 0 Or DesignMode)
    End Function

    ''' <summary>
    ''' Pattern for every handler below: check Forward, then re-raise with the same arguments and
    ''' the sender chosen by EventSender.
    ''' </summary>
    Private Sub ItemDoubleClickHandler (ByVal sender As Object, ByVal e As System.EventArgs)
        If (Forward()) 
            RaiseEvent ItemDoubleClick(EventSender(sender), e)
        End If
    End Sub

    Private Sub ItemSelectionChangedHandler (ByVal sender As Object, ByVal e As System.EventArgs)
        If (Forward()) 
            RaiseEvent ItemSelectionChanged(EventSender(sender), e)
        End If
    End Sub

    Private Sub ItemDragHandler (ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
        If (Forward()) Then
            RaiseEvent ItemDrag(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemDragOverHandler (ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
        If (Forward()) Then
            RaiseEvent ItemDragOver(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemDragDropHandler (ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs)
        If (Forward()) Then
            RaiseEvent ItemDragDrop(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemBeforeEditHandler (ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
        If (Forward()) Then
            RaiseEvent ItemBeforeEdit(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemTextChangedHandler (ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
        If (Forward()) Then
            RaiseEvent ItemTextChanged(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemTextValidateHandler (ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
        If (Forward()) Then
            RaiseEvent ItemTextValidate(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub ItemAfterEditHandler (ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs)
        If (Forward()) Then
            RaiseEvent ItemAfterEdit(EventSender(iSender), iE)
        End If
    End Sub

    Private Sub AfterExpandHandler (ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        If (Forward()) Then
            RaiseEvent AfterExpand(EventSender(sender), e)
        End If
    End Sub
    
    Private Sub AfterCollapseHandler (ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        If (Forward()) Then
            RaiseEvent AfterCollapse(EventSender(sender), e)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, a bar item can veto its own click before the general Forward gate
    ''' is applied.
    ''' </summary>
    Private Sub MenuItemClickedHandler(ByVal iSender As Object, ByVal iE As BarItemClickedEventArgs)
        Dim lForward As Boolean

        lForward = True
        ' Items that do not implement IQDBarItem keep lForward True, so their clicks always go on
        ' to the Forward check.
        If(TypeOf(iE.ClickedBarItem) Is IQDBarItem) Then
            With CType(iE.ClickedBarItem, IQDBarItem)
                ' EvaluateClick is read before the disposing and suppression checks, so whatever
                ' it evaluates runs even when the click is not forwarded afterwards.
                lForward = .EvaluateClick
            End With
        End If

        lForward = lForward And Not mIsDisposing
        If (lForward) Then
            If (Forward()) Then
                RaiseEvent MenuItemClicked(EventSender(iSender), iE)
            End If
       End If
    End Sub

    Private Sub ExecuteCommandHandler (ByVal iSender As Object, ByVal iE As QDbCommandBase)
        If (Forward()) Then
            RaiseEvent ExecuteCommand(EventSender(iSender), iE)
        End If
    End Sub


    ''' <summary>
    ''' True from the start of Dispose(True) onward; it is never reset.
    ''' </summary>
    Public ReadOnly Property IsDisposing() As Boolean
        Get
            Return(mIsDisposing)
        End Get
    End Property

    ''' <summary>
    ''' When set, every forwarded event reports this object as its sender instead of the control
    ''' that fired it; setting it back to Nothing restores the original senders.
    ''' </summary>
    Public Property ReplaceSender() As Object
        Get
            Return(mReplaceSender)
        End Get
        Set(ByVal Value As Object)
            mReplaceSender = Value
        End Set
    End Property

    Private Sub OnNew()
        ' The Shared counter numbers instances in construction order: the first dispatcher gets 1
        ' and the second gets 2.
        msInstance += 1
        mInstance = msInstance
    End Sub

    ''' <summary>
    ''' If a nested dispatcher already replaced the sender, a ReplaceSender set here still wins,
    ''' because only the incoming sender is checked against Nothing.
    ''' </summary>
    Private Function EventSender(ByVal iSender As Object) As Object
        If(mReplaceSender Is Nothing) Then
            Return(iSender)
        Else
            Return(mReplaceSender)
        End If
    End Function

    Private Sub Register(ByVal iComponent As Component)
        ' The Contains check keeps the handlers from being attached twice; a second AddHandler
        ' would make each event fire twice.
        If(Not mDispatchControls.Contains(iComponent))
            mDispatchControls.Add(iComponent)

            ' Select Case True takes the first matching case only, so a component that is both an
            ' IQDEventDispatcher and a grid gets only dispatcher wiring, and IQDViewControl
            ' applies only when no earlier type matches.
            Select Case(True)
                Case(TypeOf(iComponent) Is IQDEventDispatcher)
                    RegisterDispatcher(iComponent)
                Case(TypeOf(iComponent) Is QDiTree)
                    ' RegisterTree casts to QDuHeaderTree, so a QDiTree that reaches it must also
                    ' be a QDuHeaderTree, or CType throws InvalidCastException.
                    RegisterTree(iComponent)
                Case(TypeOf(iComponent) Is QDiGrid)
                    RegisterGrid(iComponent)
                Case(TypeOf(iComponent) Is QDuHeaderTree)
                    RegisterTree(iComponent)
                Case(TypeOf(iComponent) Is MainFrameBarManager)
                    RegisterMenu(iComponent)
                Case(TypeOf(iComponent) Is QDuAssistant)
                    RegisterAssistent(iComponent)
                Case(TypeOf(iComponent) Is QDuTaskBar)
                    RegisterTaskbar(iComponent)
                Case(TypeOf(iComponent) Is IQDViewControl)
                    RegisterIQDViewControl(iComponent)
            End Select
        End If
    End Sub

    Private Sub Unregister(ByVal iComponent As Component)
        ' Checks the types in the same order as Register, so the handlers removed are exactly the
        ' set that was attached for this component.
        If(mDispatchControls.Contains(iComponent))
            mDispatchControls.Remove(iComponent)

            Select Case(True)
                Case(TypeOf(iComponent) Is IQDEventDispatcher)
                    UnregisterDispatcher(iComponent)
                Case(TypeOf(iComponent) Is QDiTree)
                    UnregisterTree(iComponent)
                Case(TypeOf(iComponent) Is QDiGrid)
                    UnregisterGrid(iComponent)
                Case(TypeOf(iComponent) Is QDuHeaderTree)
                    UnregisterTree(iComponent)
                Case(TypeOf(iComponent) Is MainFrameBarManager)
                    UnregisterMenu(iComponent)
                Case(TypeOf(iComponent) Is QDuAssistant)
                    UnregisterAssistent(iComponent)
                Case(TypeOf(iComponent) Is QDuTaskBar)
                    UnregisterTaskbar(iComponent)
                Case(TypeOf(iComponent) Is IQDViewControl)
                    UnregisterIQDViewControl(iComponent)

            End Select
        End If
    End Sub

    Private Sub RegisterDispatcher(ByVal iComponent As Component)
        ' Chains dispatchers by subscribing to the component's EventDispatcher: all thirteen
        ' events pass through here, and each level applies its own Forward check and sender
        ' replacement.
        With(CType(iComponent, IQDEventDispatcher).EventDispatcher)
            AddHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            AddHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            AddHandler .ItemDrag, AddressOf ItemDragHandler
            AddHandler .ItemDragOver, AddressOf ItemDragOverHandler
            AddHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            AddHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            AddHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            AddHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            AddHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
            AddHandler .AfterExpand, AddressOf AfterExpandHandler
            AddHandler .AfterCollapse, AddressOf AfterCollapseHandler
            AddHandler .MenuItemClicked, AddressOf MenuItemClickedHandler
            AddHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
         End With
    End Sub

    Private Sub UnregisterDispatcher(ByVal iComponent As Component)
        With(CType(iComponent, IQDEventDispatcher).EventDispatcher)
            RemoveHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            RemoveHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            RemoveHandler .ItemDrag, AddressOf ItemDragHandler
            RemoveHandler .ItemDragOver, AddressOf ItemDragOverHandler
            RemoveHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            RemoveHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            RemoveHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            RemoveHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            RemoveHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
            RemoveHandler .AfterExpand, AddressOf AfterExpandHandler
            RemoveHandler .AfterCollapse, AddressOf AfterCollapseHandler
            RemoveHandler .MenuItemClicked, AddressOf MenuItemClickedHandler
            RemoveHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
         End With
    End Sub
    
    ''' <summary>
    ''' View controls supply only the nine item events; expand, collapse, menu and command events
    ''' are not taken from them.
    ''' </summary>
    Private Sub RegisterIQDViewControl(ByVal iComponent As Component)
        With(CType(iComponent, IQDViewControl))
            AddHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            AddHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            AddHandler .ItemDrag, AddressOf ItemDragHandler
            AddHandler .ItemDragOver, AddressOf ItemDragOverHandler
            AddHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            AddHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            AddHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            AddHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            AddHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
         End With
    End Sub

    Private Sub UnregisterIQDViewControl(ByVal iComponent As Component)
        With(CType(iComponent, IQDViewControl))
            RemoveHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            RemoveHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            RemoveHandler .ItemDrag, AddressOf ItemDragHandler
            RemoveHandler .ItemDragOver, AddressOf ItemDragOverHandler
            RemoveHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            RemoveHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            RemoveHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            RemoveHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            RemoveHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
         End With
    End Sub
    
    Private Sub RegisterTree(ByVal iComponent As Component)
        ' Serves both QDiTree and QDuHeaderTree registrations: the nine item events plus
        ' AfterExpand and AfterCollapse.
        With(CType(iComponent, QDuHeaderTree))
            AddHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            AddHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            AddHandler .ItemDrag, AddressOf ItemDragHandler
            AddHandler .ItemDragOver, AddressOf ItemDragOverHandler
            AddHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            AddHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            AddHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            AddHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            AddHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
            AddHandler .AfterExpand, AddressOf AfterExpandHandler
            AddHandler .AfterCollapse, AddressOf AfterCollapseHandler

        End With
    End Sub
    
    Private Sub UnregisterTree(ByVal iComponent As Component)
        With(CType(iComponent, QDuHeaderTree))
            RemoveHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            RemoveHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            RemoveHandler .ItemDrag, AddressOf ItemDragHandler
            RemoveHandler .ItemDragOver, AddressOf ItemDragOverHandler
            RemoveHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            RemoveHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            RemoveHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            RemoveHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            RemoveHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
            RemoveHandler .AfterExpand, AddressOf AfterExpandHandler
            RemoveHandler .AfterCollapse, AddressOf AfterCollapseHandler
        End With
    End Sub

    Private Sub RegisterGrid(ByVal iComponent As Component)
        ' Same nine item events as a view control; grids provide no expand or collapse events
        ' here.
        With(CType(iComponent, QDiGrid))
            AddHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            AddHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            AddHandler .ItemDrag, AddressOf ItemDragHandler
            AddHandler .ItemDragOver, AddressOf ItemDragOverHandler
            AddHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            AddHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            AddHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            AddHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            AddHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
        End With
    End Sub

    Private Sub UnregisterGrid(ByVal iComponent As Component)
        With(CType(iComponent, QDiGrid))
            RemoveHandler .ItemDoubleClick, AddressOf ItemDoubleClickHandler
            RemoveHandler .ItemSelectionChanged, AddressOf ItemSelectionChangedHandler
            RemoveHandler .ItemDrag, AddressOf ItemDragHandler
            RemoveHandler .ItemDragOver, AddressOf ItemDragOverHandler
            RemoveHandler .ItemDragDrop, AddressOf ItemDragDropHandler
            RemoveHandler .ItemBeforeEdit, AddressOf ItemBeforeEditHandler
            RemoveHandler .ItemTextChanged, AddressOf ItemTextChangedHandler
            RemoveHandler .ItemTextValidate, AddressOf ItemTextValidateHandler
            RemoveHandler .ItemAfterEdit, AddressOf ItemAfterEditHandler
        End With
    End Sub
    
    Private Sub RegisterMenu(ByVal iComponent As Component)
        With(CType(iComponent, MainFrameBarManager))
            ' The bar manager's ItemClicked is the only menu source; it is routed through
            ' MenuItemClickedHandler, where IQDBarItem items can cancel it.
            AddHandler .ItemClicked, AddressOf MenuItemClickedHandler
        End With
    End Sub

    Private Sub UnregisterMenu(ByVal iComponent As Component)
        With(CType(iComponent, MainFrameBarManager))
            RemoveHandler .ItemClicked, AddressOf MenuItemClickedHandler
        End With
    End Sub
    
    Private Sub RegisterAssistent(ByVal iComponent As Component)
        With(CType(iComponent, QDuAssistant))
            ' An assistant supplies only ExecuteCommand, which is passed on with the command
            ' object unchanged.
            AddHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
        End With
    End Sub

    Private Sub UnregisterAssistent(ByVal iComponent As Component)
        With(CType(iComponent, QDuAssistant))
            RemoveHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
        End With
    End Sub

    Private Sub RegisterTaskbar(ByVal iComponent As Component)
        With(CType(iComponent, QDuTaskBar))
            ' A taskbar is wired exactly like an assistant, through ExecuteCommand only.
            AddHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
        End With
    End Sub

    Private Sub UnregisterTaskbar(ByVal iComponent As Component)
        With(CType(iComponent, QDuTaskBar))
            RemoveHandler .ExecuteCommand, AddressOf ExecuteCommandHandler
        End With
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------
    'Extendor Provider
    '-------------------------------------------------------------------------------------------------------------
    'Definition for controls
    Public Function CanExtend(ByVal iExtendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        Dim lResult As Boolean

        lResult = False
        ' Objects that are not Components are rejected, because Register and the property
        ' accessors take a Component.
        If(TypeOf(iExtendee) Is Component) Then
            ' This type list matches the cases in Register and Unregister, so the designer offers
            ' DispatchEvents only on components that can actually be wired.
            lResult = (TypeOf(iExtendee) Is IQDEventDispatcher OrElse _
                       TypeOf(iExtendee) Is IQDViewControl OrElse _
                       TypeOf(iExtendee) Is QDiTree OrElse _
                       TypeOf(iExtendee) Is QDiGrid OrElse _
                       TypeOf(iExtendee) Is QDuHeaderTree OrElse _
                       TypeOf(iExtendee) Is MainFrameBarManager OrElse _
                       TypeOf(iExtendee) Is QDuAssistant OrElse _
                       TypeOf(iExtendee) Is QDuTaskBar)
        End If
        Return(lResult)
    End Function

    '-------------------------------------------------------------------------------------------------------------
    'Definitions for Register Properites
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Description("Use default event dispatcher for this component")> _
    <Category("QDExtension")> _
    <DefaultValue(False)> _
    Public Function GetDispatchEvents(ByVal iComponent As Component) As Boolean
        ' Reports membership in mDispatchControls; with DefaultValue False, designer code sets the
        ' property only for registered components.
        Return(mDispatchControls.Contains(iComponent))
    End Function

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DefaultValue(False)> _
    <Category("QDExtension")> _
    <Description("Use default event dispatcher for this component")> _
    Public Sub SetDispatchEvents(ByVal iComponent As Component, ByVal value As Boolean)
        ' True registers and False unregisters; setting the same value twice is a no-op, so one
        ' component never holds two sets of handlers.
        If(value)
            If(Not mDispatchControls.Contains(iComponent))
                Register(iComponent)
            End If
        Else
            If(mDispatchControls.Contains(iComponent))
                Unregister(iComponent)
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    'Static class variables
    'Event Part
    Private Shared msSuppressCount As Integer
    ''' <summary>
    ''' Single shared slot written by EnableDispatchForceBegin and read back by
    ''' EnableDispatchForceEnd.
    ''' </summary>
    Private Shared msSuppressCountStorage As Integer

    'Internal class variables
    Private mDispatchControls As ArrayList = New ArrayList
    ''' <summary>
    ''' Nothing by default, so original senders pass through until ReplaceSender is set.
    ''' </summary>
    Private mReplaceSender As Object = Nothing
    ''' <summary>
    ''' Set once in Dispose(True) and read by Forward, MenuItemClickedHandler and IsDisposing.
    ''' </summary>
    Private mIsDisposing As Boolean
    ''' <summary>
    ''' Filled by OnNew from the shared msInstance counter at construction.
    ''' </summary>
    Private mInstance As Integer

    'Instance counter
    Private Shared msInstance As Integer
#End Region
End Class 
