' Provides the shared base panel for one property editor row: a label, an optional default check
' control and a client editor control that subclasses supply through ClientControl and pValue.
' Values come in from a QDpPropertyMulti through FromPropertyMulti and go back out through
' ToPropertyMulti. User edits reach DataControlChanged, which resets the default check state and
' raises Changed inside the parent container's BeginInitCommand/EndInitCommand bracket. Toggling
' the default control swaps in the default or start value while the mDefaultClicked flag swallows
' the resulting edit events. Message and visibility notifications that arrive off the UI thread
' are marshalled with BeginInvoke, and coloring and custom painting follow the global draw style
' when group rendering is on.
Option Strict On
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.VisualBasic


Imports dramevel.bi.et.GeneratedAll
Imports dramevel.bi.et.bex.common
Imports dramevel.bi.et.bex.common.QueryDesignerCore
Imports dramevel.bi.et.bex.selectorAPI
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.bex.common.QueryDesignerCore.imp
Imports dramevel.bi.et.bex.common.QueryDesignerCore.exc
Imports System.Security.Permissions

#Region "Element properties"

Partial Class QDuPropItemBase
    Inherits Panel

#Region "Event, Variables"
    'Public events 
    Public Event Changed(ByVal iSource As Object, ByVal e As QDaEventArgs)

    ''' <summary>
    ''' Used only to marshal MessageChangedMethod onto the UI thread through BeginInvoke.
    ''' </summary>
    Public Delegate Sub MessageChangedDelegate(ByVal iString As String)
    ''' <summary>
    ''' Used only to marshal VisibleApplyMethod onto the UI thread.
    ''' </summary>
    Public Delegate Sub VisibleApplyDelegate()
    ''' <summary>
    ''' Used only to marshal VisibleRequestedMethod onto the UI thread.
    ''' </summary>
    Public Delegate Sub VisibleRequestedDelegate()

    ''' <summary>
    ''' Selects which QDgConstants.Values sentinel GetEmptyValue returns; the zero member matches
    ''' the DefaultValue(0) attribute on the EmptyValue field.
    ''' </summary>
    Public Enum QDeEmptyValue As Integer
        NoDefaultDeterminable = 0
        Empty = 1
        AsInQuery = 2
        AsInHierarchy = 3
        ExpandAll = 4
        FromInfoObject = 5
        FromVariable = 6
    End Enum

    'General
    Protected Overridable Sub OnChanged(ByVal e As QDaEventArgs)
        ' The guards run in order: initialization, a programmatic swap from the default control,
        ' an unbound item, then the requested visibility, which is the shadowed Visible
        ' (mVisible), not the real window state.
        If pIsInitializing Then Return
        If mDefaultClicked Then Return

        If mProperty Is Nothing Then Return
        If Not Visible Then Return

        ' Messages are cleared on every accepted change unless the subclass has flagged an error,
        ' so stale validation text disappears once the user edits.
        If Not pIsError AndAlso mProperty IsNot Nothing Then
            mProperty.Messages.Clear()
        End If

        ' Messages are still cleared above when this flag suppresses only the event, so internal
        ' changes refresh the messages without notifying listeners.
        If Not PreventChangedEvent Then
            RaiseEvent Changed(Me, e)
        End If
    End Sub

    'flag to prevent fireing the event during internal changes
    Private mPreventChangedEvent As Boolean = False
    ''' <summary>
    ''' Lets callers make internal value changes without raising Changed; OnChanged checks it last,
    ''' after all other guards.
    ''' </summary>
    Public Property PreventChangedEvent() As Boolean
        Get
            Return mPreventChangedEvent
        End Get
        Set(ByVal value As Boolean)
            mPreventChangedEvent = value
        End Set
    End Property

    ''' <summary>
    ''' True between BeginInit and EndInit; OnChanged and DataControlChanged return at once while it
    ''' is set.
    ''' </summary>
    Protected pIsInitializing As Boolean

    'default
    Private WithEvents mDefaultControl As IQDPropItemDefault
    ''' <summary>
    ''' Declared WithEvents, so assigning a new control in UpdateDefaultControl moves the
    ''' DefaultChanged handler to it; Nothing when WithDefault is False.
    ''' </summary>
    Private WithEvents mOptions As QDbOptions
    Private mDefaultStyles As QDeDefaultStyles
    ''' <summary>
    ''' Set only by UpdateColoring for the Custom style and cleared by ColoringNone; OnPaint calls
    ''' PaintCustom only while it is True.
    ''' </summary>
    Private mOwnerDrawInternal As Boolean
    Private mWithDefault As Boolean = True

    Private mWithMultipleValue As Boolean

    Private mDefaultEnabled As Boolean = True
    Private mReadOnly As Boolean

    ''' <summary>
    ''' Typed as Object so it can hold a sentinel value as well as a real value.
    ''' </summary>
    Private mDefaultValue As Object
    ''' <summary>
    ''' Captured in EndInit; restored when the default control goes to Indeterminate.
    ''' </summary>
    Private mStartValue As Object

    Private mLastValue As Object
    ''' <summary>
    ''' True only while CheckStateChangedHandler assigns Value, so OnChanged and ResetDefault ignore
    ''' the change that assignment causes.
    ''' </summary>
    Private mDefaultClicked As Boolean

    Private mGlobalDefault As IQDPropItemDefault

    'group rendering
    Private mGroupRendering As Boolean

    'property to get/set values
    Protected WithEvents mProperty As QDpPropertyMulti
    ''' <summary>
    ''' Stored only; the designer does not serialize it.
    ''' </summary>
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil

    'original values from Query
    Protected mOriginalValue As String

    ''' <summary>
    ''' Must be assigned before MessageChangedHandler, MessageChangedMethod or SetIncompatibleServer
    ''' run, since they use it without a null check.
    ''' </summary>
    Private mErrorProvider As ErrorProvider

    'one property for convenience in subclasses
    Protected pIsError As Boolean = False
    ''' <summary>
    ''' Requested visibility, separate from the base Visible; VisibleApply copies it to the real
    ''' control.
    ''' </summary>
    Private mVisible As Boolean

    ''' <summary>
    ''' Drives both the padding in UpdateLayout and the line geometry in PaintCustom; with 2, the
    ''' inset is 2 - 1 = 1 pixel.
    ''' </summary>
    Private gLineWidth As Integer = 2

    <DefaultValue(0)> _
    Public EmptyValue As QDeEmptyValue = QDeEmptyValue.NoDefaultDeterminable
#End Region

#Region "Constructors and all code which handles layout"
    ''' <summary>
    ''' Runs InitializeComponent before OnNew because OnNew reads the designer-created oDefault.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnNew()
    End Sub

    Public ReadOnly Property [Property]() As QDpPropertyMulti
        Get
            Return mProperty
        End Get
    End Property

    ''' <summary>
    ''' Starts with the local oDefault as the active default control and takes color and draw style
    ''' from the global options, whose change events are then handled through mOptions.
    ''' </summary>
    Private Sub OnNew()
        'handle default
        mDefaultControl = Me.oDefault
        mOptions = QDgGlobal.Options
        Me.BackColor = mOptions.PropertyColor
        mDefaultStyles = mOptions.DrawStyle

        'record original value
        mOriginalValue = ""

        ' Seeds the shadowed Visible from the base value, so OnChanged works before any explicit
        ' Visible assignment.
        mVisible = MyBase.Visible
    End Sub

    'this method has to be overwritten by the subclass
    Protected Overridable Function ClientControl() As Control
        ' Subclasses return their editor control; padding, enabling and the error provider icon
        ' all target it.
        Return Nothing
    End Function

    ''' <summary>
    ''' A subclass returns True when its own control shows the label text, which makes the Text
    ''' setter hide oLabel.
    ''' </summary>
    Protected Overridable Function ClientRendersLabel(ByVal iText As String) As Boolean
        Return False
    End Function

    'change to the property control
    'this method has to be overwritten by the subclass
    Protected Overridable Sub DataControlChanged(ByVal iIsInternalChange As Boolean)
        ' Subclasses call this when their editor changes; a user change (iIsInternalChange False)
        ' also raises Changed.
        If pIsInitializing Then Return

        ' Brackets the reset and the event in the container's init command, so the container sees
        ' them as one operation.
        BeginInitCommand()
        ResetDefault(iIsInternalChange)
        If Not iIsInternalChange Then OnChanged(QDaEventArgs.Empty)
        EndInitCommand()
    End Sub

    ''' <summary>
    ''' Storage hook for subclasses; the base getter returns Nothing and the setter discards, so
    ''' Value, ValueToString and ValueChanged depend on the override.
    ''' </summary>
    Protected Overridable Property pValue() As Object
        Get
            Return Nothing
        End Get
        Set(ByVal newValue As Object)
        End Set
    End Property

    Protected Overridable Function DoNothing() As Object
        Return Nothing
    End Function

    Protected Overridable Function ValueToString() As String
        ' A Nothing value maps to "", which matches the initial mOriginalValue, so an unset item
        ' does not count as changed.
        If pValue Is Nothing Then Return ""
        Return pValue.ToString()
    End Function

    'Readonly
    <Description("Sets or gets if changes are allowed to the value"), DefaultValue(False)> _
    Public Overridable Property [ReadOnly]() As Boolean
        Get
            Return mReadOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Only this item's own flag is applied here; the page's read-only state is folded in
            ' through UpdateReadOnly(QDuPropPageBase).
            mReadOnly = Value
            UpdateReadOnly(Value)
        End Set
    End Property

    ''' <summary>
    ''' A parent page that is itself read-only forces this item read-only too.
    ''' </summary>
    Private Sub UpdateReadOnly()
        If TypeOf Parent Is QDuPropPageBase Then
            UpdateReadOnly(CType(Parent, QDuPropPageBase))
        Else
            UpdateReadOnly([ReadOnly])
        End If
    End Sub

    Public Sub UpdateReadOnly(ByVal iContainer As QDuPropPageBase)
        ' Either flag makes the result read-only: OrElse combines the item's own setting with the
        ' container's.
        UpdateReadOnly([ReadOnly] OrElse iContainer.ReadOnly)
    End Sub

    Protected Overridable Sub UpdateReadOnly(ByVal iReadOnly As Boolean)
        Dim lEnabled As Boolean = Not iReadOnly

        ' The panel itself stays enabled so oDefault can still render and react; only the client
        ' control is disabled.
        Enabled = True
        ' Pushes True into oDefault only; a False here leaves oDefault.ReadOnly as it is before
        ' oDefault refreshes from this item.
        If (iReadOnly) Then oDefault.ReadOnly = iReadOnly
        oDefault.UpdateReadOnly(Me)

        If (ClientControl() IsNot Nothing) Then
            ClientControl().Enabled = lEnabled
        End If
    End Sub

    ''' <summary>
    ''' Compares string forms against the baseline recorded when Value was last assigned. Example:
    ''' Value set to 5 stores "5"; after the editor shows 7, ValueToString gives "7" and this
    ''' returns True.
    ''' </summary>
    Public Overridable ReadOnly Property ValueChanged() As Boolean
        Get
            Return mOriginalValue <> ValueToString()
        End Get
    End Property


    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal value As QDeTechnicalNamePresentation)
            mTechnicalNamePresentation = value
        End Set
    End Property

    'group rendering
    <DefaultValue(False), Description("Applies group layout rendering for this property")> _
    Public Property GroupRendering() As Boolean
        Get
            Return mGroupRendering
        End Get
        Set(ByVal Value As Boolean)
            ' Coloring depends on this flag, so the colors are reapplied immediately.
            mGroupRendering = Value
            UpdateColoring()
        End Set

    End Property

    ''' <summary>
    ''' Hidden from serialization because the coloring methods set the left and right padding at run
    ''' time.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property DockPadding() As System.Windows.Forms.ScrollableControl.DockPaddingEdges
        Get
            Return MyBase.DockPadding
        End Get
    End Property


    ''' <summary>
    ''' Hidden from serialization because OnNew and the coloring methods assign it from the options.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property

#End Region

#Region "Get/Set Value"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Value() As Object
        Get
            Return pValue
        End Get
        Set(ByVal Value As Object)
            ' Assigning through this property resets the change baseline, so ValueChanged is False
            ' right after any external load.
            pValue = Value
            mOriginalValue = ValueToString()
        End Set
    End Property
#End Region

#Region "Get/Set Default"
    ' whether this property services default for others
    <DefaultValue(True), Description("Property supports default handling (local or global)")> _
    Public Property WithDefault() As Boolean
        Get
            Return mWithDefault
        End Get
        Set(ByVal Value As Boolean)
            ' Switching default support rebinds or drops the active default control, then
            ' reapplies its read-only display.
            mWithDefault = Value
            UpdateDefaultControl()
            DisplayDefault()
        End Set
    End Property
    ' whether default button is enabled or not
    <Description("Enables the Default-Checkbox"), DefaultValue(True)> _
    Public Overridable Property DefaultEnabled() As Boolean
        Get
            Return mDefaultEnabled
        End Get
        Set(ByVal Value As Boolean)
            mDefaultEnabled = Value
            DisplayDefault()
        End Set
    End Property

    'wether default value is set
    <Description("Sets or gets if the returned value is the default")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(False)> _
     Public Property IsDefault() As CheckState
        Get
            ' Without default support, Nothing converts to the zero CheckState, Unchecked.
            If WithDefault Then
                Return mDefaultControl.CheckState
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As CheckState)
            If WithDefault Then
                ' Three-state mode is on only while the value is Indeterminate, so the user can
                ' toggle only between Checked and Unchecked otherwise.
                mDefaultControl.ThreeState = Value = CheckState.Indeterminate
                mDefaultControl.CheckState = Value
            End If
        End Set
    End Property

#End Region

#Region "Get/Set Textual Properties"
    'the text if any feedback is given to the user
    <Description("Sets or gets the label text for this control")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            ' Text and TextLabel both read and write oLabel.Text; only this one may hide the
            ' label.
            Return oLabel.Text
        End Get
        Set(ByVal Value As String)
            oLabel.Text = Value
            ' Once hidden here, the label is not shown again by this setter.
            If ClientRendersLabel(Value) Then
                oLabel.Visible = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same label text as Text, but ShouldSerializeTextLabel below keeps the designer from writing
    ''' it out.
    ''' </summary>
    <Description("Sets or gets the label text for this control")> _
    Public Property TextLabel() As String
        Get
            Return oLabel.Text
        End Get
        Set(ByVal Value As String)
            oLabel.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The WinForms designer calls this by naming convention; returning False means TextLabel is
    ''' never serialized.
    ''' </summary>
    Public Function ShouldSerializeTextLabel() As Boolean
        Return False
    End Function

    'the text for a default button
    <Description("Sets or gets the text used to label the default button"), DefaultValue("Use precalculated setting")> _
    Public Property TextDefault() As String
        Get
            Return oDefault.Text
        End Get
        Set(ByVal Value As String)
            ' The new caption may change the button's size, so its layout settings are reapplied.
            oDefault.Text = Value
            CalculateDefaultWidth()
        End Set
    End Property

    'the default value if there is no value supplied, another data type 
    '(object) for the default makes it possible to show an impossible
    '(default not determinable)
    <DefaultValue(""), Description("Sets or gets the value which is preset as default"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Public Overridable Property ValueDefault() As Object
        Get
            Return mDefaultValue
        End Get
        Set(ByVal Value As Object)
            mDefaultValue = Value
        End Set
    End Property

    ''' <summary>
    ''' When set, the shared control replaces the local oDefault as the default control for this
    ''' item.
    ''' </summary>
    <Description("Assigns a global default control")> _
    Public Property GlobalDefault() As IQDPropItemDefault
        Get
            Return mGlobalDefault
        End Get
        Set(ByVal value As IQDPropItemDefault)
            ' Assigning the same control again skips rebinding.
            If value Is mGlobalDefault Then Return
            mGlobalDefault = value
            UpdateDefaultControl()
        End Set
    End Property
#End Region

#Region "settings for unique identifycation and representation of a property"

    <Description("Represents multiple (non equal) values"), _
        DefaultValue(False)> _
    Public Overridable Property WithMultipleValue() As Boolean
        Get
            Return mWithMultipleValue
        End Get
        Set(ByVal Value As Boolean)
            mWithMultipleValue = Value
        End Set
    End Property

#End Region

    ' error provider to show errors
    Public Property ErrorProvider() As ErrorProvider
        Get
            Return mErrorProvider
        End Get
        Set(ByVal Value As ErrorProvider)
            mErrorProvider = Value
        End Set
    End Property


    ' act depending on default control
    Private Sub UpdateDefaultControl()
        ' Picks the active default control: the global one if assigned, hiding the local oDefault,
        ' otherwise oDefault; without default support nothing is active and oDefault is hidden.
        If WithDefault Then
            If mGlobalDefault Is Nothing Then
                mDefaultControl = oDefault
            Else
                mDefaultControl = mGlobalDefault
                oDefault.Visible = False
            End If
            ' Makes the chosen control's DefaultControl visible; with the local default this can
            ' re-show a previously hidden oDefault.
            mDefaultControl.DefaultControl.Visible = True
        Else
            mDefaultControl = Nothing
            oDefault.Visible = False
        End If
        UpdateLayout()
    End Sub

    ' update layout
    Private Sub UpdateLayout()
        ' Padding differs only at the bottom: 1 pixel below the client control when a default row
        ' follows, 2 when it is the last element.
        Dim lControl As Control = ClientControl()
        Dim lPaddingBottom As Integer
        Dim lPaddingLeft As Integer
        Dim lPaddingTop As Integer

        If WithDefault Then
            lPaddingTop = 2
            lPaddingLeft = System.Math.Max(gLineWidth - 1, 0)
            lPaddingBottom = 1
        Else
            lPaddingTop = 2
            lPaddingLeft = System.Math.Max(gLineWidth - 1, 0)
            lPaddingBottom = 2
        End If

        If lControl IsNot Nothing Then
            If TypeOf lControl Is Panel Then
                ' A Panel client would otherwise show the property color, so it gets the window
                ' background.
                lControl.BackColor = System.Drawing.SystemColors.Window
            End If
            With oLayoutVertical.GetLayoutExtension(lControl)
                .PaddingTop = lPaddingTop
                .PaddingLeft = lPaddingLeft
                .PaddingBottom = lPaddingBottom
            End With
        End If
        UpdateColoring()
    End Sub

    'display readonly of default
    Private Sub DisplayDefault()
        '    'update Default in such a way, that it does not blur...
        If WithDefault Then
            ' A disabled default shows as read-only rather than disabled, as the comment above
            ' says, so it does not blur.
            mDefaultControl.DefaultReadOnly = Not DefaultEnabled
        End If
    End Sub

    'reset the default control
    Private Sub ResetDefault(ByVal iIsInternalChange As Boolean)
        ' The default control's own click must not reset the state it has just set.
        If mDefaultClicked Then Return
        If WithDefault Then
            mDefaultControl.Reset(iIsInternalChange)
        End If
    End Sub

    ' handle checked state change in defaults
    Private Sub CheckStateChangedHandler(ByVal sender As Object, ByVal e As QDaCheckedStateEventArgs) Handles mDefaultControl.DefaultChanged
        ' A user click on the default control lands here. Checked loads ValueDefault,
        ' Indeterminate restores the value captured at EndInit, and Unchecked keeps the current
        ' value.
        If WithDefault Then
            BeginInitCommand()
            ' Set around the Value assignment so the subclass's DataControlChanged neither resets
            ' the default nor raises Changed for this swap.
            mDefaultClicked = True
            Select Case mDefaultControl.CheckState
                Case CheckState.Checked
                    Me.Value = Me.ValueDefault
                Case CheckState.Indeterminate
                    If Me.mStartValue IsNot Nothing Then Me.Value = mStartValue
            End Select
            mDefaultClicked = False
            ' Raised once, after the flag is cleared, with the check-state arguments from the
            ' default control.
            OnChanged(e)
            EndInitCommand()
        End If
    End Sub

    'layout changed if property group is invisible
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Visible here is the shadowed requested value; rebinding and re-layout happen only when
        ' it is True and the control is not being torn down.
        If Visible And Not Me.Disposing Then
            UpdateDefaultControl()
            oLayoutVertical.DoLayout()
        End If
    End Sub

    ' handle option changed
    Private Sub OptionChangedHandler() Handles mOptions.DrawStyleChanged, mOptions.PropertyColorChanged
        'update LayoutVertical
        UpdateLayout()
        ' The draw style may have switched, so the custom frame must be repainted.
        Invalidate()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Loads value, default and check state from the property, shows its messages, then rebinds the
    ''' message and visibility handlers. Value is assigned before ValueDefault and IsDefault, so the
    ''' change baseline reflects the resolved value.
    ''' </summary>
    Public Overridable Sub FromPropertyMulti(ByVal iProperty As QDpPropertyMulti)
        WithMultipleValue = False
        'determine, if there is a default
        If iProperty.CanProvideDefault = True Then
            'show the default
            DefaultEnabled = True
            Value = iProperty.ValueResolved
            ValueDefault = iProperty.ValueDefault
            ' Takes the check state straight from the property's IsDefault.
            IsDefault = iProperty.IsDefault
        Else
            'hide default, do not display a default
            DefaultEnabled = False
            Value = iProperty.ValueResolved
            ValueDefault = Nothing
            IsDefault = CheckState.Unchecked
        End If

        'error provider
        If mErrorProvider IsNot Nothing Then
            ' Clears the icon first so the property with no messages ends with no error shown.
            mErrorProvider.SetError(ClientControl, "")
            Dim lMessage As QDbMessage = Nothing
            Dim lCount As Integer
            Dim lErrorMessage As String
            lErrorMessage = ""
            ' Joins message texts with CRLF and no trailing separator. Example: two messages "A"
            ' and "B" give "A", CRLF, "B".
            For lCount = 0 To iProperty.Messages.Count - 1
                lMessage = iProperty.Messages(lCount)
                lErrorMessage &= lMessage.Text
                If lCount < iProperty.Messages.Count - 1 Then
                    lErrorMessage &= vbCrLf
                End If
            Next
            mErrorProvider.SetError(ClientControl, lErrorMessage)
            mErrorProvider.SetIconPadding(ClientControl, 2)
            mErrorProvider.SetIconAlignment(ClientControl, ErrorIconAlignment.TopRight)
        End If

        'connect to property
        If mProperty IsNot Nothing Then
            ' Detaching from the previous property first prevents duplicate handlers, including
            ' when the same property is loaded again.
            RemoveHandler mProperty.MessageChanged, AddressOf MessageChangedHandler
            RemoveHandler mProperty.VisibleRequested, AddressOf VisibleRequestedHandler
        End If

        AddHandler iProperty.MessageChanged, AddressOf MessageChangedHandler
        AddHandler iProperty.VisibleRequested, AddressOf VisibleRequestedHandler

        ' mProperty is WithEvents, so this assignment also moves the RedisplayNecessary handler to
        ' the new property.
        If mProperty IsNot iProperty Then mProperty = iProperty
    End Sub

    Public Overridable Function ToPropertyMulti() As QDpPropertyMulti
        ' Requires a prior FromPropertyMulti call; writes the current value and check state back
        ' into the same bound property object.
        mProperty.Reset(Me.Value, Me.IsDefault, False)
        Return mProperty
    End Function

    ' handle redisplayneccesary
    Private Sub RedisplayNecessaryHandler(ByVal iSource As Object, ByVal iE As QDaEventArgs) Handles mProperty.RedisplayNecessary

        Dim lProperty As QDpPropertyMulti = CType(iSource, QDpPropertyMulti)
        ' Events from a property this item is no longer bound to are ignored.
        If Me.mProperty Is lProperty Then
            FromPropertyMulti(lProperty)
        End If

    End Sub


    ' handle localmessage changed
    Private Sub MessageChangedHandler(ByVal iSender As Object, ByVal iEventArgs As EventArgs)
        ' Builds the joined message text the same way as FromPropertyMulti.
        Dim iPropertyProxy As QDpPropertyMulti = CType(iSender, QDpPropertyMulti)
        Dim iMessage As QDbMessage = Nothing
        Dim iErrorMessage As String = ""

        Dim iCount As Integer
        For iCount = 0 To iPropertyProxy.Messages.Count - 1
            iMessage = iPropertyProxy.Messages(iCount)
            iErrorMessage &= iMessage.Text
            If iCount < iPropertyProxy.Messages.Count - 1 Then
                iErrorMessage &= vbCrLf
            End If
        Next

        ' Skips work when there is neither a new message nor an existing one to clear.
        If iErrorMessage <> "" OrElse _
                mErrorProvider.GetError(ClientControl()) <> "" Then
            Dim delg As MessageChangedDelegate = Nothing


            delg = New MessageChangedDelegate(AddressOf MessageChangedMethod)

            ' Off the UI thread the update is queued only if the form is showing; otherwise it is
            ' dropped. On the UI thread it runs at once.
            If Me.InvokeRequired Then
                Dim iForm As Form = FindForm()
                If iForm IsNot Nothing AndAlso iForm.Visible Then
                    Me.BeginInvoke(delg, New Object() {iErrorMessage})
                End If
            Else
                MessageChangedMethod(iErrorMessage)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same marshalling rule as MessageChangedHandler: off-thread requests are queued only when the
    ''' form is visible.
    ''' </summary>
    Private Sub VisibleRequestedHandler(ByVal iSender As Object, ByVal iEventArgs As EventArgs)

        Dim delg As VisibleRequestedDelegate = New VisibleRequestedDelegate(AddressOf VisibleRequestedMethod)

        If Me.InvokeRequired Then
            Dim lForm As Form = FindForm()
            If lForm IsNot Nothing AndAlso lForm.Visible Then
                Me.BeginInvoke(delg)
            End If
        Else
            VisibleRequestedMethod()
        End If
    End Sub

    Private Sub MessageChangedMethod(ByVal iErrorText As String)
        ' Ensures a window handle exists before error icons and layout are changed.
        If Not IsHandleCreated Then
            CreateHandle()
        End If

        mErrorProvider.SetError(ClientControl, iErrorText)
        mErrorProvider.SetIconPadding(ClientControl, 2)
        ' Re-runs the layout and repaints at once so the icon and its spacing show without waiting
        ' for a later paint.
        oLayoutVertical.DoLayout()

        Refresh()
    End Sub

    Private Sub VisibleRequestedMethod()
        If Not IsHandleCreated Then
            CreateHandle()
        End If

        ' Walks up the parent chain and flags only the nearest enclosing QDiTabPage; nothing
        ' happens without one.
        Dim ltemp As Control = Me.Parent
        While ltemp IsNot Nothing
            If TypeOf ltemp Is QDiTabPage Then
                DirectCast(ltemp, QDiTabPage).IsVisibleRequested = True
                Exit Sub
            End If
            ltemp = ltemp.Parent
        End While

    End Sub

#End Region

    'initialization
    Public Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        ' Clears the start value so EndInit captures a fresh one.
        pIsInitializing = True
        mStartValue = Nothing
    End Sub

    Public Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        pIsInitializing = False
        ' The value after initialization becomes the target of an Indeterminate default state.
        mStartValue = Value
        mLastValue = Value
        UpdateLayout()
    End Sub

#Region "OnPaint ownerdrawn style"
    'property color brush
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' Only the Custom style paints here, and only when UpdateColoring enabled owner drawing;
        ' None and Box rely on colors and padding set elsewhere.
        Select Case mDefaultStyles

            Case QDeDefaultStyles.None

            Case QDeDefaultStyles.Box

            Case QDeDefaultStyles.Custom
                If mOwnerDrawInternal Then PaintCustom(e)

        End Select
    End Sub


    ''' <summary>
    ''' Draws a frame in the property color: a line under the label, a left line and a bottom line,
    ''' plus filled tabs behind the label and the default control. Example with gLineWidth 2 and a
    ''' label measuring 60 by 15: iLeft is 65 and iTop is 15; after the shift the label tab spans x
    ''' 0 to 67 (flaring to 69) and y 0 to 14.
    ''' </summary>
    Private Sub PaintCustom(ByVal e As PaintEventArgs)
        Dim iBrush As Brush
        Dim iColor As Color = mOptions.PropertyColor
        iBrush = New SolidBrush(iColor)

        ' The inset is one less than the pen width, clamped at 0 for the vertical line position.
        Dim iLinewidth As Integer = Me.gLineWidth - 1
        Dim iLinewidthTop As Integer = Math.Max(iLinewidth, 0)

        Dim iWidth As Integer = Me.Width

        Dim iTop As Integer
        Dim iLeft As Integer
        Dim iDefLeft As Integer
        Dim iBottom, iDefBottom As Integer

        ' With a visible default, the bottom line sits one inset below the default's top and the
        ' second tab reaches its bottom edge; otherwise the frame runs to the panel's bottom.
        If oDefault.Visible Then
            iBottom = oDefault.Top
            iDefBottom = iBottom + oDefault.Height - 1

            iBottom += iLinewidth
            iDefLeft = oDefault.Width + 2
        Else
            iBottom = Me.Height
        End If

        'measure label
        Dim iStringSize As Size = e.Graphics.MeasureString(oLabel.Text, oLabel.Font, oLabel.Width).ToSize

        ' Leaves 5 pixels past the measured label width for the label tab.
        iLeft = iStringSize.Width + 5
        iTop = iStringSize.Height

        'line under the label
        Dim iPen As New Pen(iColor)
        iPen.Width = gLineWidth

        e.Graphics.DrawLine(iPen, 0, iTop, iWidth, iTop)
        e.Graphics.DrawLine(iPen, iLinewidthTop, iTop, iLinewidthTop, iBottom)
        e.Graphics.DrawLine(iPen, 0, iBottom, iWidth, iBottom)

        iPen.Dispose()

        'draw polygon for reversed L ... to the left and to the bottom
        iTop -= iLinewidth

        Dim iPoint1 As New Point(0, iTop + 2)
        Dim iPoint2 As New Point(0, 2)
        Dim iPoint3 As New Point(2, 0)
        Dim iPoint4 As New Point(iLeft, 0)
        Dim iPoint5 As New Point(iLeft + 2, 2)
        Dim iPoint6 As New Point(iLeft + 2, iTop - 2)
        Dim iPoint7 As New Point(iLeft + 4, iTop)
        Dim iPoint8 As New Point(2, iTop)
        Dim iPoint9 As New Point(0, iTop + 2)

        Dim iPoints As Point() = New Point() {iPoint1, iPoint2, iPoint3, iPoint4, _
            iPoint5, iPoint6, iPoint7, iPoint8, iPoint9}

        Dim iPone As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        iPone.AddLines(iPoints)

        e.Graphics.FillPath(iBrush, iPone)
        iPone.Dispose()

        'draw polygon for reversed L to the default
        If oDefault.Visible Then
            iBottom += iLinewidth
            iPoint1 = New Point(0, iBottom - 2)
            iPoint2 = New Point(0, iDefBottom - 2)
            iPoint3 = New Point(2, iDefBottom)
            iPoint4 = New Point(iDefLeft, iDefBottom)
            iPoint5 = New Point(iDefLeft + 2, iDefBottom - 2)
            iPoint6 = New Point(iDefLeft + 2, iBottom + 2)
            iPoint7 = New Point(iDefLeft + 4, iBottom)
            iPoint8 = New Point(2, iBottom)
            iPoint9 = New Point(0, iBottom - 2)

            iPoints = New Drawing.Point() {iPoint1, iPoint2, iPoint3, iPoint4, _
                iPoint5, iPoint6, iPoint7, iPoint8, iPoint9}

            iPone = New Drawing2D.GraphicsPath()
            iPone.AddLines(iPoints)

            e.Graphics.FillPath(iBrush, iPone)
            iPone.Dispose()
        End If

        ' Every brush, pen and path created in this method is disposed before it returns.
        iBrush.Dispose()
    End Sub

    Private Sub UpdateColoring()
        ' Rereads the draw style on each call, so an option change takes effect on the next layout
        ' update.
        mDefaultStyles = mOptions.DrawStyle
        If GroupRendering Then
            Select Case mDefaultStyles
                Case QDeDefaultStyles.None
                    ColoringNone()
                Case QDeDefaultStyles.Box
                    ColoringBox()
                Case QDeDefaultStyles.Custom
                    mOwnerDrawInternal = True
                    ColoringCustom()
            End Select
        Else
            ' Without group rendering, the None coloring is used whatever the draw style is.
            ColoringNone()
        End If

    End Sub

    'coloring none
    Private Sub ColoringNone()
        mOwnerDrawInternal = False
        ' Creates a new regular-weight font from the panel font on each call.
        oLabel.Font = New Font(Me.Font, FontStyle.Regular)
        BackColor = SystemColors.Window
        oLabel.BackColor = Color.Transparent
        oDefault.BackColor = Color.Transparent
        DockPadding.Left = 0
        DockPadding.Right = 0
    End Sub

    'coloring framebox
    Private Sub ColoringBox()
        oLabel.Font = New Font(Me.Font, FontStyle.Bold)
        BackColor = mOptions.PropertyColor
        oLabel.BackColor = Color.Transparent
        oDefault.BackColor = Color.Transparent

        ' The default control ends up with the property color; the transparent assignment just
        ' above is overridden.
        oDefault.BackColor = mOptions.PropertyColor
        DockPadding.Left = 1
        DockPadding.Right = 1
    End Sub

    'coloring custom
    Private Sub ColoringCustom()
        oLabel.Font = New Font(Me.Font, FontStyle.Bold)
        BackColor = SystemColors.Window
        oLabel.BackColor = Color.Transparent
        oDefault.BackColor = mOptions.PropertyColor
        DockPadding.Left = 1
        ' Only the left padding is kept because PaintCustom draws the frame line on the left edge.
        DockPadding.Right = 0


    End Sub

#End Region

    'end ownerdrawn style

    'layout width only after designer is initialised
    Public Sub CalculateDefaultWidth()
        ' Gives the default control a fixed width with 8 pixels of right padding in the vertical
        ' layout.
        With oLayoutVertical.GetLayoutExtension(oDefault)
            .ConstantWidth = True
            .PaddingRight = 8
        End With
    End Sub

#Region "Property Context Search"

    ''' <summary>
    ''' Returns the nearest ancestor implementing IQDPropPageContainer, or Nothing if none is found.
    ''' </summary>
    Private Function FindPropPageContainer() As IQDPropPageContainer
        Dim lControl As Control = Me.Parent
        Dim lContainer As IQDPropPageContainer = Nothing
        While lControl IsNot Nothing
            If TypeOf lControl Is IQDPropPageContainer Then
                lContainer = DirectCast(lControl, IQDPropPageContainer)
                Exit While
            End If
            lControl = lControl.Parent
        End While

        Return lContainer
    End Function

#End Region

    'interaction with container/passing events to tree
    Private mPropPageContainer As IQDPropPageContainer
    ''' <summary>
    ''' Finds the container once and caches it; an item placed outside such a container has no
    ''' target for these calls.
    ''' </summary>
    Protected Sub BeginInitCommand()
        If mPropPageContainer Is Nothing Then mPropPageContainer = FindPropPageContainer()
        mPropPageContainer.BeginInitCommand()
    End Sub

    Protected Sub EndInitCommand()
        ' Uses the container cached by BeginInitCommand, so it must follow a BeginInitCommand
        ' call.
        mPropPageContainer.EndInitCommand()
    End Sub

    'empty value representation
    Public Function GetEmptyValue() As QDbValue
        ' Maps each enum member to its constant; any other integer value falls back to the same
        ' constant as Empty.
        Select Case EmptyValue
            Case QDeEmptyValue.Empty
                Return QDgConstants.Values.Emtpy
            Case QDeEmptyValue.NoDefaultDeterminable
                Return QDgConstants.Values.DefaultNotDeterminable
            Case QDeEmptyValue.AsInQuery
                Return QDgConstants.Values.AsInQuery
            Case QDeEmptyValue.AsInHierarchy
                Return QDgConstants.Values.AsInHierarchy
            Case QDeEmptyValue.ExpandAll
                Return QDgConstants.Values.ExpandAll
            Case QDeEmptyValue.FromInfoObject
                Return QDgConstants.Values.FromInfoObject
            Case QDeEmptyValue.FromVariable
                Return QDgConstants.Values.FromVariable
            Case Else
                Return QDgConstants.Values.Emtpy
        End Select
    End Function

    'visibility is applied on request
    Public Shadows Property Visible() As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only records the request; VisibleApply later pushes it to the real control.
            mVisible = value
        End Set
    End Property

    Public Sub VisibleApply()
        Dim delg As VisibleApplyDelegate = Nothing
        Dim lForm As Form = Nothing
        ' Off the UI thread the apply is queued only when the form is visible; otherwise it runs
        ' directly.
        If Me.InvokeRequired Then
            delg = New VisibleApplyDelegate(AddressOf VisibleApplyMethod)
            lForm = FindForm()
            If lForm IsNot Nothing AndAlso lForm.Visible Then
                Me.BeginInvoke(delg)
            End If
        Else
            VisibleApplyMethod()
        End If
    End Sub

    Private Sub VisibleApplyMethod()
        If Not IsHandleCreated Then
            CreateHandle()
        End If

        ' Setting the base value raises OnVisibleChanged, which rebinds the default control and
        ' relays out when mVisible is True.
        MyBase.Visible = mVisible
    End Sub

    ''' <summary>
    ''' Shows a fixed error text on the client control, with the same icon padding and alignment
    ''' used by FromPropertyMulti.
    ''' </summary>
    Public Sub SetIncompatibleServer()
        mErrorProvider.SetError(ClientControl, "Not supported by server")
        mErrorProvider.SetIconPadding(ClientControl, 2)
        mErrorProvider.SetIconAlignment(ClientControl, ErrorIconAlignment.TopRight)
    End Sub

    Public Shadows Sub ResumeLayout(ByVal iPerformLayout As Boolean)
        ' Reorders the children before the base layout resumes, so the layout sees oLabel first
        ' and oDefault last in the collection.
        Me.Controls.SetChildIndex(oDefault, Me.Controls.Count)
        Me.Controls.SetChildIndex(oLabel, 0)
        MyBase.ResumeLayout(iPerformLayout)
    End Sub
End Class

#End Region
