' Holds per-control layout options, a converter that lets the designer rebuild and summarise them,
' and an extender-provider component that arranges the children of a ScrollableControl either side
' by side or stacked. Each child of the container can carry an extension object, stored in a
' Hashtable keyed by the control. DoLayout collects the visible children that are not marked
' SkipLayout and divides the free width among them. It then chooses horizontal or vertical
' placement by comparing that share with MinimumItemWidth, positions the controls, and may change
' the container's height. The container's Layout event, SetLayoutContainer, the
' direction/width/space setters and any assignment of a different extension object all run
' DoLayout. Nothing is laid out while BeginInit is in effect, while there is no container, or
' before the container has a handle.
Option Explicit On 
Option Strict On

Imports System.ComponentModel

''' <summary>
''' Layout options for one control; every setter raises PropertyChanged only when the stored value
''' actually differs, so assigning an equal value is silent, and the converter attribute routes
''' designer persistence and display through QDhLayoutExtensionConverter.
''' </summary>
<Serializable(), System.ComponentModel.TypeConverter(GetType(QDhLayoutExtensionConverter))> _
Friend Class QDhLayoutExtension

    ''' <summary>
    ''' Shared all-default instance that LayoutExtensionGet returns by reference for controls
    ''' without an entry, so changing its properties would change the fallback for every such
    ''' control at once.
    ''' </summary>
    Public Shared [Default] As New QDhLayoutExtension(False, 0, 0, 0, 0, 0, False, False)

    ''' <summary>
    ''' Leaves every option at its field default; GetLayoutExtension and the converter's
    ''' CreateInstance use this and then set properties individually.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Forwards to the eight-argument overload with FillVertical fixed to False.
    ''' </summary>
    Sub New(ByVal iSkipLayout As Boolean, _
            ByVal iMaximumWidth As Integer, _
            ByVal iPaddingLeft As Integer, _
            ByVal iPaddingRight As Integer, _
            ByVal iPaddingTop As Integer, _
            ByVal iPaddingBottom As Integer, _
            ByVal iConstantWidth As Boolean)

        Me.New(iSkipLayout, iMaximumWidth, iPaddingLeft, iPaddingRight, iPaddingTop, iPaddingBottom, iConstantWidth, False)

    End Sub

    ''' <summary>
    ''' The converter looks up exactly this signature (Boolean, five Integers, two Booleans) by
    ''' reflection, so changing its parameter types or order makes GetConstructor return Nothing and
    ''' code generation falls back to the base converter.
    ''' </summary>
    Sub New(ByVal iSkipLayout As Boolean, _
            ByVal iMaximumWidth As Integer, _
            ByVal iPaddingLeft As Integer, _
            ByVal iPaddingRight As Integer, _
            ByVal iPaddingTop As Integer, _
            ByVal iPaddingBottom As Integer, _
            ByVal iConstantWidth As Boolean, _
            ByVal iFillVertical As Boolean)

        MyBase.New()

        ' Fields are written directly rather than through the properties, so construction raises
        ' no PropertyChanged events.
        mSkipLayout = iSkipLayout
        mMaximumWidth = iMaximumWidth
        mPaddingLeft = iPaddingLeft
        mPaddingRight = iPaddingRight
        mPaddingTop = iPaddingTop
        mPaddingBottom = iPaddingBottom
        mConstantWidth = iConstantWidth
        mFillVertical = iFillVertical

    End Sub


    ''' <summary>
    ''' QDdLayoutBase does not handle this event, so editing a property of an extension already
    ''' stored does not itself call DoLayout; positions update on the container's next Layout event
    ''' or when a different extension object is assigned.
    ''' </summary>
    Public Event PropertyChanged(ByVal iSource As Object, ByVal iName As String)

    Protected Sub OnPropertyChanged(ByVal iName As String)
        RaiseEvent PropertyChanged(Me, iName)
    End Sub

    ''' <summary>
    ''' These initial values match the DefaultValue attributes below, which ShouldSerializeValue in
    ''' the converter compares against to decide which tokens appear in the summary string.
    ''' </summary>
    Private mSkipLayout As Boolean = False
    Private mMaximumWidth As Integer = 0
    Private mPaddingLeft As Integer = 0
    Private mPaddingRight As Integer = 0
    Private mPaddingTop As Integer = 0
    Private mPaddingBottom As Integer = 0
    Private mConstantWidth As Boolean = False
    Private mFillVertical As Boolean = False

    <System.ComponentModel.Description("This control is not affected by layout engine")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property SkipLayout() As Boolean
        Get
            Return mSkipLayout
        End Get
        Set(ByVal Value As Boolean)
            If mSkipLayout <> Value Then
                mSkipLayout = Value
                OnPropertyChanged("SkipLayout")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero means no limit; any positive value caps the control's width through Math.Min in both
    ''' horizontal and vertical layout.
    ''' </summary>
    <System.ComponentModel.Description("Specifies the maximum with of the control, 0 means unlimited width")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property MaximumWidth() As Integer
        Get
            Return mMaximumWidth
        End Get
        Set(ByVal Value As Integer)
            If mMaximumWidth <> Value Then
                mMaximumWidth = Value
                OnPropertyChanged("MaximumWidth")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the vertical layout reads the four paddings: left and right shrink and shift the
    ''' control, top and bottom add space above and below it.
    ''' </summary>
    <System.ComponentModel.Description("Adds some space to the left position of the control during layout")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PaddingLeft() As Integer
        Get
            Return mPaddingLeft
        End Get
        Set(ByVal Value As Integer)
            If mPaddingLeft <> Value Then
                mPaddingLeft = Value
                OnPropertyChanged("PaddingLeft")
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Adds some space to the right position of the control during layout")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PaddingRight() As Integer
        Get
            Return mPaddingRight
        End Get
        Set(ByVal Value As Integer)
            If mPaddingRight <> Value Then
                mPaddingRight = Value
                OnPropertyChanged("PaddingRight")
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Adds some space to the top position of the control during layout")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PaddingTop() As Integer
        Get
            Return mPaddingTop
        End Get
        Set(ByVal Value As Integer)
            If mPaddingTop <> Value Then
                mPaddingTop = Value
                OnPropertyChanged("PaddingTop")
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Adds some space to the bottom position of the control during layout")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PaddingBottom() As Integer
        Get
            Return mPaddingBottom
        End Get
        Set(ByVal Value As Integer)
            If mPaddingBottom <> Value Then
                mPaddingBottom = Value
                OnPropertyChanged("PaddingBottom")
            End If
        End Set
    End Property

    ''' <summary>
    ''' In horizontal layout a control with this flag keeps its current width, and when it is not
    ''' first also its current Left, while the preceding control is stretched up to it.
    ''' </summary>
    <System.ComponentModel.Description("The control width is not affected by layout engine")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ConstantWidth() As Boolean
        Get
            Return mConstantWidth
        End Get
        Set(ByVal Value As Boolean)
            If mConstantWidth <> Value Then
                mConstantWidth = Value
                OnPropertyChanged("ConstantWidth")
            End If
        End Set
    End Property

    <System.ComponentModel.Description("The control width is not affected by layout engine")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property FillVertical() As Boolean
        Get
            Return mFillVertical
        End Get
        Set(ByVal Value As Boolean)
            If mFillVertical <> Value Then
                mFillVertical = Value
                OnPropertyChanged("FillVertical")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when every option equals its default; ShouldSerializeLayoutExtension uses
    ''' this so all-default extensions are left out of designer-generated code.
    ''' </summary>
    Public Function IsEmpty() As Boolean

        If mSkipLayout OrElse _
                mMaximumWidth <> 0 OrElse _
                    mPaddingLeft <> 0 OrElse _
                        mPaddingRight <> 0 OrElse _
                            mPaddingTop <> 0 OrElse _
                                mPaddingBottom <> 0 OrElse _
                                    mConstantWidth OrElse _
                                        mFillVertical Then
            Return False
        End If

        Return True

    End Function

End Class

''' <summary>
''' Rebuilds extensions from a property dictionary, turns them into a constructor call for code
''' generation, and renders a short summary string for display.
''' </summary>
Friend Class QDhLayoutExtensionConverter
    Inherits Syncfusion.ComponentModel.ByteStreamTypeConverter

    ''' <summary>
    ''' Each value is read by property name; a value of Nothing converts to False or 0 through
    ''' CType, and a value of another type throws an invalid-cast exception.
    ''' </summary>
    Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal propertyValues As System.Collections.IDictionary) As Object
        Dim lHLayoutExtension As New QDhLayoutExtension

        lHLayoutExtension.SkipLayout = CType(propertyValues("SkipLayout"), Boolean)
        lHLayoutExtension.MaximumWidth = CType(propertyValues("MaximumWidth"), Integer)
        lHLayoutExtension.PaddingLeft = CType(propertyValues("PaddingLeft"), Integer)
        lHLayoutExtension.PaddingRight = CType(propertyValues("PaddingRight"), Integer)
        lHLayoutExtension.PaddingTop = CType(propertyValues("PaddingTop"), Integer)
        lHLayoutExtension.PaddingBottom = CType(propertyValues("PaddingBottom"), Integer)
        lHLayoutExtension.ConstantWidth = CType(propertyValues("ConstantWidth"), Boolean)
        lHLayoutExtension.FillVertical = CType(propertyValues("FillVertical"), Boolean)

        Return lHLayoutExtension
    End Function 'CreateInstance

    ''' <summary>
    ''' Returning True tells property-grid hosts to rebuild the object via CreateInstance when a
    ''' sub-property is edited, instead of changing the existing instance.
    ''' </summary>
    Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function 'GetCreateInstanceSupported

    ''' <summary>
    ''' Advertising InstanceDescriptor lets the designer serializer emit a constructor call rather
    ''' than a resource blob.
    ''' </summary>
    Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean

        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' Both conversions below require the value to be a QDhLayoutExtension; anything else drops
        ' to the base converter at the end.
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) AndAlso TypeOf value Is QDhLayoutExtension Then

            Dim lHLayoutExtension As QDhLayoutExtension = CType(value, QDhLayoutExtension)

            ' VB array bounds are upper indices, so each array has eight slots, one per
            ' constructor parameter.
            Dim lSignature(7) As Type
            Dim lValues(7) As Object

            lSignature(0) = GetType(Boolean)
            lSignature(1) = GetType(Integer)
            lSignature(2) = GetType(Integer)
            lSignature(3) = GetType(Integer)
            lSignature(4) = GetType(Integer)
            lSignature(5) = GetType(Integer)
            lSignature(6) = GetType(Boolean)
            lSignature(7) = GetType(Boolean)

            Dim lConstructorInfo As System.Reflection.ConstructorInfo = GetType(QDhLayoutExtension).GetConstructor(lSignature)

            ' If the constructor is not found, this branch returns nothing and execution reaches
            ' the base ConvertTo call.
            If Not lConstructorInfo Is Nothing Then

                lValues(0) = lHLayoutExtension.SkipLayout
                lValues(1) = lHLayoutExtension.MaximumWidth
                lValues(2) = lHLayoutExtension.PaddingLeft
                lValues(3) = lHLayoutExtension.PaddingRight
                lValues(4) = lHLayoutExtension.PaddingTop
                lValues(5) = lHLayoutExtension.PaddingBottom
                lValues(6) = lHLayoutExtension.ConstantWidth
                lValues(7) = lHLayoutExtension.FillVertical

                ' Values are in constructor-parameter order, so generated code reads New
                ' QDhLayoutExtension(skip, max, left, right, top, bottom, constantWidth,
                ' fillVertical).
                Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(CType(lConstructorInfo, System.Reflection.MemberInfo), CType(lValues, ICollection))

            End If

        ElseIf destinationType Is GetType(String) AndAlso TypeOf value Is QDhLayoutExtension Then

            Dim lQDhLayoutExtension As QDhLayoutExtension = CType(value, QDhLayoutExtension)

            Dim lPropertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection = _
                        System.ComponentModel.TypeDescriptor.GetProperties(lQDhLayoutExtension)

            ' Passed as the ignoreCase argument of Find, so every property lookup below is
            ' case-insensitive.
            Dim lSkipLayout As Boolean = True

            Dim lString As String = ""
            Dim lPropertyDescriptor As System.ComponentModel.PropertyDescriptor

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("SkipLayout", lSkipLayout)
            ' With no ShouldSerialize method on the class, ShouldSerializeValue is True when the
            ' value differs from its DefaultValue; for MaximumWidth 200, PaddingLeft 4 and
            ' ConstantWidth True the result is "Max:200; L:4; Width; ", and all defaults give an
            ' empty string.
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString = "Skip; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("MaximumWidth", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "Max:" & lQDhLayoutExtension.MaximumWidth.ToString & "; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("PaddingLeft", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "L:" & lQDhLayoutExtension.PaddingLeft.ToString & "; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("PaddingRight", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "R:" & lQDhLayoutExtension.PaddingRight.ToString & "; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("PaddingTop", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "T:" & lQDhLayoutExtension.PaddingTop.ToString & "; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("PaddingBottom", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "B:" & lQDhLayoutExtension.PaddingBottom.ToString & "; "
            End If

            lPropertyDescriptor = lPropertyDescriptorCollection.Find("ConstantWidth", lSkipLayout)
            If lPropertyDescriptor.ShouldSerializeValue(lQDhLayoutExtension) Then
                lString += "Width; "
            End If

            Return lString

        End If

        ' Other destination types, and InstanceDescriptor requests whose constructor lookup
        ' failed, are handled by the Syncfusion base converter.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function 'ConvertTo

End Class 'QDhLayoutExtensionConverter

''' <summary>
''' Extender provider that adds a LayoutExtension property to controls whose parent is the layout
''' container and repositions those controls whenever layout runs.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(QDhLayoutBaseConverter)), ProvideProperty("LayoutExtension", GetType(System.Windows.Forms.Control))> _
Friend Class QDdLayoutBase
    Inherits System.ComponentModel.Component
    Implements IExtenderProvider, System.ComponentModel.ISupportInitialize

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Created by InitializeComponent in the parameterless constructor and disposed in Dispose when
    ''' it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Registering with the container ties this component's disposal to the container's.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    ''' <summary>
    ''' These constants mirror the field defaults below; ResetLayout restores cMinItemWidth from
    ''' here.
    ''' </summary>
    Private Const cLayoutDirection As QDeLayoutDirection = QDeLayoutDirection.None
    Private Const cMinItemWidth As Integer = 150
    Private Const cItemSpace As Integer = 5
    Private Const cResizeContainer As Boolean = True

    ''' <summary>
    ''' Lower bound for the height both layouts compute before resizing the container.
    ''' </summary>
    Private Const cMinContainerHeight As Integer = 10

    ''' <summary>
    ''' Shared instance carrying the default settings; because Equals compares only the four
    ''' settings, comparing against it tells whether a layout is still at defaults.
    ''' </summary>
    Public Shared Empty As QDdLayoutBase = _
            New QDdLayoutBase(QDeLayoutDirection.None, _
                        150, 5, True)

    ''' <summary>
    ''' WithEvents lets LayoutHandler receive this container's Layout event, and assigning a new
    ''' container moves the handler to it automatically.
    ''' </summary>
    Protected WithEvents pLayoutContainer As ScrollableControl

    Private mResizeContainer As Boolean = True
    Private mLayoutDirection As QDeLayoutDirection = QDeLayoutDirection.None
    Private mMinItemWidth As Integer = cMinItemWidth
    ''' <summary>
    ''' Set between BeginInit and EndInit; SuppressLayout reads it.
    ''' </summary>
    Private mSuppressLayout As Boolean
    Private mItemSpace As Integer = 5
    Private mPaddingLeft As Integer
    ''' <summary>
    ''' Maps each Control to its QDhLayoutExtension; a stored value may be Nothing, which every
    ''' reader checks for.
    ''' </summary>
    Private mLayoutExtension As New Hashtable
    ''' <summary>
    ''' Reused list that LayoutControlsGet clears and refills on every layout pass.
    ''' </summary>
    Private mLayoutControls As New ArrayList

    ''' <summary>
    ''' This overload skips InitializeComponent, so components stays Nothing and Dispose's check
    ''' prevents disposing it.
    ''' </summary>
    Public Sub New(ByVal iLayoutDirection As QDeLayoutDirection, _
                   ByVal iMinItemWidth As Integer, _
                   ByVal iItemSpace As Integer, _
                   ByVal iResizeContainer As Boolean)

        MyBase.New()

        mLayoutDirection = iLayoutDirection
        mMinItemWidth = iMinItemWidth
        mItemSpace = iItemSpace
        mResizeContainer = iResizeContainer

    End Sub

    ''' <summary>
    ''' Compares only direction, minimum item width, item space and the resize flag; container,
    ''' extensions and suppression state are ignored.
    ''' </summary>
    Public Overloads Function Equals(ByVal iObject As Object) As Boolean

        If TypeOf iObject Is QDdLayoutBase Then

            Dim lLayout As QDdLayoutBase = CType(iObject, QDdLayoutBase)

            If mLayoutDirection <> lLayout.mLayoutDirection OrElse _
                    mMinItemWidth <> lLayout.mMinItemWidth OrElse _
                        mItemSpace <> lLayout.mItemSpace OrElse _
                            mResizeContainer <> lLayout.mResizeContainer Then
                Return False
            End If

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Copies the four settings into the fields directly, so no DoLayout runs and the caller must
    ''' trigger layout if needed.
    ''' </summary>
    Public Overridable Sub InitFromLayout(ByVal iLayout As QDdLayoutBase)

        mLayoutDirection = iLayout.LayoutDirection
        mMinItemWidth = iLayout.MinimumItemWidth
        mItemSpace = iLayout.ItemSpace
        mResizeContainer = iLayout.ResizeContainer

    End Sub

    ''' <summary>
    ''' Like InitFromLayout, assigns fields directly and does not re-run layout.
    ''' </summary>
    Public Overridable Sub ResetLayout()
        mLayoutDirection = QDeLayoutDirection.None
        mMinItemWidth = cMinItemWidth
        mItemSpace = 5
        mResizeContainer = True
    End Sub

    Private Function ControlExtended(ByVal iControl As Control) As Boolean
        Return mLayoutExtension.Contains(iControl)
    End Function

    ''' <summary>
    ''' Returns Nothing for a control with no entry; the setter compares by reference, so assigning
    ''' the same instance does nothing while assigning a different one stores it and re-runs layout.
    ''' </summary>
    Default Public Property LayoutExtension(ByVal iControl As Control) As QDhLayoutExtension
        Get
            Dim lLayoutExtension As QDhLayoutExtension = Nothing

            If mLayoutExtension.Contains(iControl) Then
                lLayoutExtension = CType(mLayoutExtension(iControl), QDhLayoutExtension)
            End If

            Return lLayoutExtension
        End Get
        Set(ByVal Value As QDhLayoutExtension)
            Dim lLayoutExtension As QDhLayoutExtension = CType(Me.LayoutExtension(iControl), QDhLayoutExtension)
            'here is the layout changed!
            If lLayoutExtension IsNot Value Then
                mLayoutExtension(iControl) = Value
                DoLayout()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The immediate DoLayout is skipped by SuppressLayout until the container has a handle; the
    ''' container's later Layout event then does the first real pass.
    ''' </summary>
    Public Sub SetLayoutContainer(ByVal iLayoutContainer As ScrollableControl)
        pLayoutContainer = iLayoutContainer
        DoLayout()
    End Sub

    ''' <summary>
    ''' The setter re-runs layout even when the value does not change.
    ''' </summary>
    <System.ComponentModel.Description("Direction to layout contents of the layout panel"), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.DefaultValue(GetType(QDeLayoutDirection), "None")> _
    Public Overridable Property LayoutDirection() As QDeLayoutDirection
        Get
            Return mLayoutDirection
        End Get
        Set(ByVal Value As QDeLayoutDirection)
            mLayoutDirection = Value
            DoLayout()
        End Set
    End Property

    ''' <summary>
    ''' Example: client width 400, no dock padding, three controls and ItemSpace 5 give a share of
    ''' (400 - 10) \ 3 = 130, below 150, so DoLayout stacks them vertically even when Horizontal is
    ''' selected.
    ''' </summary>
    <System.ComponentModel.DefaultValue(150), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.Description("If the items are smaller than this, the control switches automatically to vertical layout")> _
    Public Property MinimumItemWidth() As Integer
        Get
            Return mMinItemWidth
        End Get
        Set(ByVal Value As Integer)
            mMinItemWidth = Value
            DoLayout()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(5), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.Description("Space between rearranged items")> _
    Public Property ItemSpace() As Integer
        Get
            Return mItemSpace
        End Get
        Set(ByVal Value As Integer)
            mItemSpace = Value
            DoLayout()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other settings, changing this does not call DoLayout; it takes effect on the next
    ''' pass.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("True if the surrounding container should be resized if the content gets larger than container"), System.ComponentModel.NotifyParentProperty(True)> _
    Public Property ResizeContainer() As Boolean
        Get
            Return mResizeContainer
        End Get
        Set(ByVal Value As Boolean)
            mResizeContainer = Value
        End Set
    End Property

    ''' <summary>
    ''' Available only when the container is a QDuPropItemBase; otherwise Nothing, and vertical
    ''' layout then never narrows controls for error icons.
    ''' </summary>
    Private ReadOnly Property ErrorProvider() As ErrorProvider
        Get
            Dim lErrorProvider As ErrorProvider = Nothing
            Dim lPropItem As QDuPropItemBase = Nothing

            If TypeOf pLayoutContainer Is QDuPropItemBase Then
                lPropItem = CType(pLayoutContainer, QDuPropItemBase)

                lErrorProvider = lPropItem.ErrorProvider
            End If

            Return lErrorProvider
        End Get
    End Property

    ''' <summary>
    ''' Moving child controls during DoLayout can raise this event again; the guard flag in DoLayout
    ''' makes those nested calls return at once.
    ''' </summary>
    Private Sub LayoutHandler(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles pLayoutContainer.Layout
        DoLayout()
    End Sub

    Private Function LayoutControls() As ArrayList
        Return mLayoutControls
    End Function

    ''' <summary>
    ''' The list follows the order of the container's Controls collection, which sets left-to-right
    ''' or top-to-bottom order; hidden controls are left out first, then controls marked SkipLayout
    ''' are removed.
    ''' </summary>
    Private Sub LayoutControlsGet()
        Dim lControls As ArrayList
        Dim lControl As Control

        lControls = LayoutControls()
        lControls.Clear()

        For Each lControl In pLayoutContainer.Controls
            If lControl.Visible Then
                lControls.Add(lControl)
            End If
        Next

        ' Only the list is changed while the Hashtable is being enumerated, so the enumeration
        ' stays valid.
        Dim lEnumerator As IDictionaryEnumerator = mLayoutExtension.GetEnumerator()
        Dim lDictionaryEntry As DictionaryEntry
        While lEnumerator.MoveNext

            lDictionaryEntry = CType(lEnumerator.Current, DictionaryEntry)

            If Not lDictionaryEntry.Value Is Nothing AndAlso CType(lDictionaryEntry.Value, QDhLayoutExtension).SkipLayout Then
                lControl = CType(lDictionaryEntry.Key, Control)

                If lControls.Contains(lControl) Then
                    lControls.Remove(lControl)
                End If

            End If

        End While

    End Sub

    ''' <summary>
    ''' Default result is (client width - left and right dock padding - (n - 1) * ItemSpace) \ n;
    ''' for width 400, no padding, three controls and space 5 that is 390 \ 3 = 130, and with no
    ''' controls it is 0.
    ''' </summary>
    Private Function ItemWidthGet(Optional ByVal iCalculateDetail As Boolean = False) As Integer

        Dim lLayoutContainer As ScrollableControl = pLayoutContainer
        Dim lControlsCount As Integer

        Dim lClientWidth As Integer = lLayoutContainer.ClientSize.Width
        Dim lItemWidth As Integer

        lControlsCount = LayoutControls.Count

        If lControlsCount > 0 Then

            lClientWidth -= lLayoutContainer.DockPadding.Left + lLayoutContainer.DockPadding.Right

            lClientWidth -= (lControlsCount - 1) * ItemSpace

            lItemWidth = lClientWidth \ lControlsCount

            ' Detail mode starts again from the padded client width and, for each stored
            ' extension, subtracts the width of constant-width controls, any MaximumWidth above
            ' the plain share, and one ItemSpace; it then splits what remains among the controls
            ' not yet counted.
            If iCalculateDetail Then

                Dim lToken As DictionaryEntry
                Dim lLayoutExtension As QDhLayoutExtension
                Dim lControl As Control

                lClientWidth = lLayoutContainer.ClientSize.Width

                lClientWidth -= lLayoutContainer.DockPadding.Left + lLayoutContainer.DockPadding.Right

                Dim lEnumerator As IDictionaryEnumerator = mLayoutExtension.GetEnumerator()
                While lEnumerator.MoveNext
                    lToken = CType(lEnumerator.Current, DictionaryEntry)

                    If Not lToken.Value Is Nothing Then

                        lLayoutExtension = CType(lToken.Value, QDhLayoutExtension)

                        If lLayoutExtension.ConstantWidth Then
                            lControl = CType(lToken.Key, Control)
                            lClientWidth -= lControl.Width
                            lControlsCount -= 1
                        End If


                        If lLayoutExtension.MaximumWidth > lItemWidth Then
                            lClientWidth -= lLayoutExtension.MaximumWidth
                            lControlsCount -= 1
                        End If

                        lClientWidth -= ItemSpace
                    End If
                End While

                ' Adding one ItemSpace back accounts for n items having only n - 1 gaps; with
                ' three entries and no constraints, (400 - 15 + 5) \ 3 = 130, matching the plain
                ' share.
                lItemWidth = (lClientWidth + ItemSpace) \ lControlsCount

            End If

        End If

        Return lItemWidth

    End Function

    ''' <summary>
    ''' Never returns Nothing, but the fallback is the shared Default instance, so callers must only
    ''' read from the result.
    ''' </summary>
    Private Function LayoutExtensionGet(ByVal iControl As Control) As QDhLayoutExtension
        Dim lLayoutExtension As QDhLayoutExtension

        lLayoutExtension = CType(Me.LayoutExtension(iControl), QDhLayoutExtension)

        If lLayoutExtension Is Nothing Then
            lLayoutExtension = QDhLayoutExtension.Default
        End If

        Return lLayoutExtension
    End Function

    ''' <summary>
    ''' Layout is skipped during initialisation, while no container is set, and until the
    ''' container's window handle exists.
    ''' </summary>
    Private Function SuppressLayout() As Boolean
        Return (mSuppressLayout OrElse _
                (pLayoutContainer Is Nothing OrElse _
                    Not pLayoutContainer.IsHandleCreated))
    End Function

    ''' <summary>
    ''' VB keeps a Static local in an instance method once per instance, so this guard blocks
    ''' re-entry only for the same layout object.
    ''' </summary>
    Public Sub DoLayout()

        Static lInLayout As Boolean

        If lInLayout Then
            Return
        End If

        ' Set before any work so Layout events raised by moving children return immediately
        ' instead of recursing.
        lInLayout = True
        'here is the actual layout work called!


        If SuppressLayout() Then
            ' Must be cleared on the early exit too, or every later call would return at the
            ' guard.
            lInLayout = False
            Return
        End If

        LayoutControlsGet()

        ' Horizontal with a share of at least MinimumItemWidth lays out in a row; Vertical, or any
        ' direction with a smaller share, stacks; None with a large enough share (two controls in
        ' 400 pixels give 197) leaves controls where they are.
        If LayoutDirection = QDeLayoutDirection.Horizontal _
                And ItemWidthGet() >= MinimumItemWidth Then
            DoHorizontalLayout()
        ElseIf LayoutDirection = QDeLayoutDirection.Vertical _
                    OrElse ItemWidthGet() < MinimumItemWidth Then
            DoVerticalLayout()
        End If

        lInLayout = False
    End Sub

    ''' <summary>
    ''' Returns the group box's font height when the container is a QDiGroupBox showing its label,
    ''' otherwise 0, so the first row or item starts below the caption.
    ''' </summary>
    Private Function FontOffsetGet() As Integer

        Dim lOffset As Integer
        Dim lGroupBox As QDiGroupBox
        Dim lLayoutContainer As ScrollableControl = pLayoutContainer

        If TypeOf pLayoutContainer Is QDiGroupBox Then

            lGroupBox = CType(pLayoutContainer, QDiGroupBox)

            If lGroupBox.GroupLabelDisplay Then
                lOffset = lGroupBox.Font.Height
            End If
        End If

        Return lOffset

    End Function

    ''' <summary>
    ''' Places controls left to right on one row starting at DockPadding.Left, all at the same top,
    ''' giving each the share from ItemWidthGet unless its extension says otherwise.
    ''' </summary>
    Private Sub DoHorizontalLayout()

        Dim lLayoutContainer As ScrollableControl = Me.pLayoutContainer
        Dim lControl As Control
        Dim lControls As ArrayList = LayoutControls()
        Dim lLeftPos As Integer = lLayoutContainer.DockPadding.Left
        Dim lTopPos As Integer = pLayoutContainer.Padding.Top + FontOffsetGet()
        Dim lItemWidth As Integer = Me.ItemWidthGet()
        Dim lMaxHeight As Integer = cMinContainerHeight
        Dim lLayoutExtension As QDhLayoutExtension
        Dim lPreviousControl As Control = Nothing

        ' CalculateDetail
        For Each lControl In LayoutControls()
            If lControl.Visible Or Me.DesignMode Then

                lLayoutExtension = LayoutExtensionGet(lControl)

                lControl.Top = lTopPos

                ' The constant-width control keeps its width; when a previous control exists, that
                ' control is stretched to end ItemSpace before this control's current Left, and
                ' placement continues from there, so only a first control gets moved.
                If lLayoutExtension.ConstantWidth Then
                    If Not lPreviousControl Is Nothing Then
                        lPreviousControl.Width = lControl.Left - lPreviousControl.Left - ItemSpace
                        lLeftPos = lControl.Left
                    End If
                ElseIf lLayoutExtension.MaximumWidth > 0 Then
                    lControl.Width = System.Math.Min(lItemWidth, lLayoutExtension.MaximumWidth)
                    If Not lPreviousControl Is Nothing Then
                        If lItemWidth > lLayoutExtension.MaximumWidth Then
                            lLeftPos += lItemWidth - lLayoutExtension.MaximumWidth
                            lPreviousControl.Width = lLeftPos - ItemSpace - lPreviousControl.Left
                        End If
                    End If

                Else
                    lControl.Width = lItemWidth
                End If


                lControl.Left = lLeftPos
                lLeftPos += lControl.Width + ItemSpace

                ' Starts from cMinContainerHeight, so the row is never treated as shorter than 10
                ' pixels.
                lMaxHeight = System.Math.Max(lMaxHeight, lControl.Height)

                lPreviousControl = lControl

            End If
        Next

        ' New height is the tallest control plus top and bottom dock padding plus the caption
        ' offset; the width is kept.
        If Me.ResizeContainer Then
            'resize the container if required
            lLayoutContainer.ClientSize = New System.Drawing.Size(lLayoutContainer.ClientSize.Width, _
                                         lMaxHeight + lLayoutContainer.DockPadding.Top + lLayoutContainer.DockPadding.Bottom + FontOffsetGet())
            lLayoutContainer.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Stacks controls top to bottom, each as wide as the client area minus dock padding and its
    ''' own left and right padding, optionally capped by MaximumWidth.
    ''' </summary>
    Private Sub DoVerticalLayout()

        Dim lLayoutContainer As ScrollableControl = pLayoutContainer
        Dim lControl As Control = Nothing
        Dim lControlLeft As Integer
        Dim lFillCount As Integer
        Dim lTopPos As Integer
        Dim lIndex As Integer
        Dim lLayoutExtension As QDhLayoutExtension = Nothing
        Dim lResizeContainer As Boolean = Me.ResizeContainer
        Dim lItemWidth As Integer
        Dim lRecalculate As Boolean = False
        Dim lFreeVerticalSpace As Integer = -1

        Do
            'CalculateDetail
            lTopPos = lLayoutContainer.Padding.Top + FontOffsetGet()

            lIndex = 0

            For Each lControl In LayoutControls()

                lIndex += 1

                If lControl.Visible Or Me.DesignMode Then

                    lLayoutExtension = LayoutExtensionGet(lControl)

                    ' Indented by the control's own PaddingLeft on top of the container's dock
                    ' padding.
                    lControlLeft = lLayoutContainer.DockPadding.Left + lLayoutExtension.PaddingLeft
                    lControl.Left = lControlLeft

                    ' Example: client width 300, dock padding 4 on each side, PaddingLeft 10 and
                    ' PaddingRight 0 give 282; a MaximumWidth of 200 then caps it to 200.
                    lItemWidth = lLayoutContainer.ClientSize.Width - lLayoutContainer.DockPadding.Right - _
                                lLayoutContainer.DockPadding.Left - lLayoutExtension.PaddingLeft - _
                                lLayoutExtension.PaddingRight

                    If lLayoutExtension.MaximumWidth > 0 Then
                        lItemWidth = System.Math.Min(lItemWidth, lLayoutExtension.MaximumWidth)
                    End If

                    lControl.Width = lItemWidth

                    ' While the error provider holds non-empty text for the control it is 18
                    ' pixels narrower; once the text clears, the next pass restores the full
                    ' width.
                    If Not Me.ErrorProvider Is Nothing AndAlso Me.ErrorProvider.GetError(lControl) <> "" Then
                        lControl.Width -= 18

                    End If

                    ' Example: two controls 20 and 30 high, no paddings, ItemSpace 5 and no
                    ' caption: tops are 0 and 25 and the running position ends at 55, because no
                    ' space is added after the last item.
                    lTopPos += lLayoutExtension.PaddingTop

                    lControl.Top = lTopPos

                    If lLayoutExtension.FillVertical Then

                    End If

                    lTopPos += lControl.Height + lLayoutExtension.PaddingBottom

                    If lIndex < LayoutControls.Count Then
                        lTopPos += Me.ItemSpace
                    End If

                End If
            Next

            If lRecalculate AndAlso lFreeVerticalSpace = -1 Then
                lFreeVerticalSpace = (lLayoutContainer.Height - lLayoutContainer.Padding.Bottom - lTopPos) \ lFillCount

                If lFreeVerticalSpace <= 0 Then
                    lRecalculate = False
                Else
                    lResizeContainer = False
                End If
            End If

        Loop While lRecalculate

        ' The container's client height becomes the final position (at least 10) plus the bottom
        ' dock padding; its width is kept.
        If lResizeContainer Then
            Dim lMinHeight As Integer = cMinContainerHeight
            lTopPos = Math.Max(lTopPos, lMinHeight)
            'resize the container if required
            lLayoutContainer.ClientSize = New System.Drawing.Size(lLayoutContainer.ClientSize.Width, _
                        lTopPos + lLayoutContainer.DockPadding.Bottom)
            lLayoutContainer.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Only controls whose Parent is the layout container get the LayoutExtension property; while
    ''' no container is set the comparison is against Nothing, so a control without a parent would
    ''' match.
    ''' </summary>
    Public Function CanExtend(ByVal iExtendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        Dim lControl As Control
        Dim lExtender As Boolean = False

        If TypeOf iExtendee Is Control Then
            lControl = CType(iExtendee, Control)

            If lControl.Parent Is Me.pLayoutContainer Then
                lExtender = True
            End If

        End If

        Return lExtender
    End Function

    ''' <summary>
    ''' Creates and stores a new all-default extension for a control that has none, so the property
    ''' grid always has an object to edit; storing it also re-runs layout through the indexer.
    ''' </summary>
    <System.ComponentModel.Description("Specific layout information for this control"), System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never), System.ComponentModel.Category("QDExtension")> _
    Public Function GetLayoutExtension(ByVal iControl As Control) As QDhLayoutExtension
        Dim lLayoutExtension As QDhLayoutExtension

        lLayoutExtension = Me.LayoutExtension(iControl)

        If lLayoutExtension Is Nothing Then
            lLayoutExtension = New QDhLayoutExtension()
            Me.LayoutExtension(iControl) = lLayoutExtension
        End If

        Return lLayoutExtension
    End Function

    ''' <summary>
    ''' Goes through the indexer, so a different instance re-runs layout and passing Nothing stores
    ''' a Nothing entry.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never), System.ComponentModel.Category("QDExtension"), System.ComponentModel.Description("Specific layout information for this control")> _
    Public Sub SetLayoutExtension(ByVal iControl As Control, ByVal iValue As QDhLayoutExtension)
        Me.LayoutExtension(iControl) = iValue

    End Sub

    ''' <summary>
    ''' Returns Not IsEmpty when an extension exists; with no extension the function reaches its end
    ''' and VB returns the default False.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)> _
    Public Function ShouldSerializeLayoutExtension(ByVal iControl As Control) As Boolean

        Dim lLayoutExtension As QDhLayoutExtension = LayoutExtension(iControl)

        If Not lLayoutExtension Is Nothing Then

            Return Not lLayoutExtension.IsEmpty

        End If

    End Function

#Region "ISupportInitialize"

    ''' <summary>
    ''' Suppresses layout until EndInit; EndInit only clears the flag, so the next Layout event or
    ''' setter call performs the deferred pass.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        mSuppressLayout = True
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        mSuppressLayout = False
    End Sub

#End Region

End Class
