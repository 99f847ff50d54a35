' Container property item that groups child property items under one default check box (oDefault)
' and a client panel, merging state assigned by several children into one value. After BeginInit
' rearms the mFirst flags, the first assignment to DefaultEnabled, Checked or CheckState is stored
' as given, and later ones are combined with the current state. As a result, the group ends up
' enabled or checked only when every contributor agreed. Check box changes made while
' pIsInitializing is clear are raised as DefaultChanged inside a BeginInitCommand/EndInitCommand
' pair. The client panel is captured when a QDiPanel is added.
Imports System.ComponentModel

Friend Class QDuPropItemDefaultGroup
    Inherits QDuPropItemBase
    Implements IQDPropItemDefault

#Region "Events and EventHandler"
    ' Deklaration des Events
    Public Event DefaultChanged As IQDPropItemDefault.DefaultChangedEventHandler Implements IQDPropItemDefault.DefaultChanged

    ' Raisen des Events
    Protected Sub OnDefaultChanged(ByVal e As QDaCheckedStateEventArgs)
        RaiseEvent DefaultChanged(Me, e)
    End Sub
#End Region

    'Declarations
#Region "Declarations and Initialization"
    Private mFirstChecked As Boolean = True
    Private mFirstEnabled As Boolean = True
    Private mFirstVisible As Boolean = True
    Private mFirstCheckState As Boolean = True
    Private mFirstDefaultReadOnly As Boolean = True

    Private mClientPanel As QDiPanel

    ''' <summary>
    ''' Merge table indexed by (current state, newly assigned state), using CheckState values
    ''' Unchecked=0, Checked=1 and Indeterminate=2. The result is Checked only when both states are
    ''' Checked, Indeterminate when the new state is Indeterminate and the current one is not
    ''' Checked, and Unchecked otherwise. Example: current Checked with new Indeterminate gives
    ''' Unchecked.
    ''' </summary>
    Private NewCheckState(,) As System.Windows.Forms.CheckState = { _
    {CheckState.Unchecked, CheckState.Unchecked, CheckState.Indeterminate}, _
    {CheckState.Unchecked, CheckState.Checked, CheckState.Unchecked}, _
    {CheckState.Unchecked, CheckState.Unchecked, CheckState.Indeterminate}}

#End Region

    'Construktors
#Region "Construktors"
    Public Sub New()
        Me.InitializeComponent()
        Me.OnNew()
    End Sub
#End Region

    'Base Class Event Handlings
#Region "Base Class Event Handlings"

#End Region

    ' ''Non-Overridable Properties

    'DefaultControls
#Region "DefaultControls"
    ''' <summary>
    ''' Forwards the check box's changes as DefaultChanged unless pIsInitializing is set; the
    ''' BeginInitCommand/EndInitCommand pair brackets whatever handling the event triggers.
    ''' </summary>
    Private Sub CheckChangedHandler(ByVal iSender As Object, ByVal e As EventArgs) Handles oDefault.CheckStateChanged
        If Not pIsInitializing Then
            Me.BeginInitCommand()
            Me.OnDefaultChanged(New QDaCheckedStateEventArgs(Me.oDefault.Checked))
            Me.EndInitCommand()
        End If
    End Sub
#End Region

    ' ''Non-Overridable Methods

    ' ''Overridable Properties

    'PropItemBase Properties overriden
    Private Sub OnNew()
    End Sub

    'Controls
    Protected Overrides Function ClientControl() As System.Windows.Forms.Control
        ' Returns the panel captured in OnControlAdded, or Nothing if none has been added.
        Return Me.mClientPanel

    End Function

#Region "Default"
    ''' <summary>
    ''' Implements the interface's Enabled member, so setting Enabled through IQDPropItemDefault is
    ''' merged the same way.
    ''' </summary>
    Public Overrides Property DefaultEnabled() As Boolean Implements IQDPropItemDefault.Enabled
        Get
            Return MyBase.DefaultEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' After the first assignment the default can only stay enabled while every assigned
            ' value is True.
            If Me.mFirstEnabled Then
                MyBase.DefaultEnabled = Value
                Me.mFirstEnabled = False
            Else
                MyBase.DefaultEnabled = Value AndAlso MyBase.DefaultEnabled
            End If
        End Set
    End Property

    Public Property Checked() As Boolean Implements IQDPropItemDefault.Checked
        Get
            Return Me.oDefault.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Example: after BeginInit, assigning True, True, False leaves the box unchecked, and
            ' a later True cannot check it again until the next BeginInit.
            If Me.mFirstChecked Then
                Me.oDefault.Checked = Value
                Me.mFirstChecked = False
            Else
                Me.oDefault.Checked = Value AndAlso Me.Checked
            End If
        End Set
    End Property

    Public Property CheckState() As CheckState Implements IQDPropItemDefault.CheckState
        Get
            Return Me.oDefault.CheckState
        End Get
        Set(ByVal Value As CheckState)
            ' Later assignments go through NewCheckState; e.g. Checked then Checked stays Checked,
            ' while Checked then Unchecked becomes Unchecked.
            If Me.mFirstCheckState Then
                Me.oDefault.CheckState = Value
                Me.mFirstCheckState = False
            Else
                Me.oDefault.CheckState = Me.NewCheckState(Me.CheckState, Value)
            End If
        End Set
    End Property

    Public Property ThreeState() As Boolean Implements IQDPropItemDefault.ThreeState
        Get
            Return Me.oDefault.ThreeState
        End Get
        Set(ByVal Value As Boolean)
            ' ThreeState is passed straight through without merging.
            Me.oDefault.ThreeState = Value
        End Set
    End Property

#End Region

#Region "Layouter"

    <Category("QDExtension"), _
     DefaultValue(True), _
     Description("Layouters ResizeContainer property"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
        Public Property ResizeContainer() As Boolean
        Get
            Return Me.oLayoutVertical.ResizeContainer
        End Get
        Set(ByVal Value As Boolean)
            Me.oLayoutVertical.ResizeContainer = Value
        End Set
    End Property

    <DefaultValue(GetType(QDeLayoutDirection), "Vertical"), _
         Category("QDExtension"), _
         Description("Layouters LayoutDirection property"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
     Public Property LayoutDirection() As QDeLayoutDirection
        Get
            Return Me.oLayoutVertical.LayoutDirection
        End Get
        Set(ByVal Value As QDeLayoutDirection)
            Me.oLayoutVertical.LayoutDirection = Value
        End Set
    End Property

#End Region

    'Methods
#Region "Init and Dispose"
    ''' <summary>
    ''' Rearms merging, so after this call the next assignment of each merged property is taken as
    ''' given.
    ''' </summary>
    Public Overridable Overloads Sub BeginInit()
        MyBase.BeginInit()
        Me.mFirstChecked = True
        Me.mFirstEnabled = True
        Me.mFirstVisible = True
        Me.mFirstCheckState = True
        Me.mFirstDefaultReadOnly = True
    End Sub

    Public Overridable Overloads Sub EndInit()
        MyBase.EndInit()
    End Sub

#End Region

    Public Function DefaultControl() As QDuPropItemDefault Implements IQDPropItemDefault.DefaultControl
        Return Me.oDefault
    End Function

#Region "ReadOnly"

    Public Overrides Property [ReadOnly]() As Boolean
        Get
            Return MyBase.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            MyBase.ReadOnly = value
        End Set
    End Property
    <DefaultValue(False), _
         Description("Sets or gets if changes are allowed to the value")> _
     Public Overridable Property DefaultReadOnly() As Boolean Implements IQDPropItemDefault.DefaultReadOnly
        Get
            ' Reads and writes the default check box's own ReadOnly, not the group's.
            Return Me.DefaultControl.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' The default box becomes read-only if any child property item in the client panel
            ' reports DefaultEnabled, even when False is assigned. Example: children with
            ' DefaultEnabled False and True turn an assigned False into True.
            If Not Me.ClientControl Is Nothing Then
                Dim mAktControl As Control
                For Each mAktControl In Me.ClientControl.Controls
                    If TypeOf mAktControl Is QDuPropItemBase Then
                        value = value OrElse DirectCast(mAktControl, QDuPropItemBase).DefaultEnabled
                    End If
                Next
            End If
            Me.DefaultControl.ReadOnly = value
        End Set
    End Property


#End Region

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If TypeOf e.Control Is QDiPanel Then
            Me.mClientPanel = DirectCast(e.Control, QDiPanel)
            ' A newly added QDiPanel becomes the client panel, and the default box is moved to the
            ' last child index, which places it at the back of the z-order.
            Me.Controls.SetChildIndex(Me.oDefault, Me.Controls.Count)
        End If
        MyBase.OnControlAdded(e)
    End Sub

    Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
        If TypeOf e.Control Is QDiPanel Then
            ' Removing any QDiPanel clears the client panel, so ClientControl returns Nothing and
            ' DefaultReadOnly skips the child scan.
            Me.mClientPanel = Nothing
        End If
        MyBase.OnControlRemoved(e)
    End Sub

    Protected Overrides Sub OnLayout(ByVal levent As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(levent)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)

        MyBase.OnVisibleChanged(e)
    End Sub

    ''' <summary>
    ''' Resets the check box, internally if requested, and marks Checked and CheckState as already
    ''' assigned. Later Checked assignments then merge with the unchecked state and cannot check the
    ''' box again until BeginInit.
    ''' </summary>
    Public Sub Reset(ByVal iIsInternalChange As Boolean) Implements IQDPropItemDefault.Reset
        'Reset default Control
        Me.oDefault.Reset(iIsInternalChange)
        Me.mFirstChecked = False
        Me.mFirstCheckState = False

    End Sub

#Region "Events and EventHandler"

#End Region

End Class
