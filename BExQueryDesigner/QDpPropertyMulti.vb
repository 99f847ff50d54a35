#Region "Imports"

Imports System.Runtime.CompilerServices

#End Region

#Region "QDpPropertyMulti"

''' <summary>
''' Collects the values of the properties to be displayed during a
''' selection of multiple properties.
''' </summary>
''' <remarks>
'''     Creation Date:         18.11.2002
''' <br></br><br></br>
'''      <b>Change History</b>
'''      <list type="table">
'''        <listheader>
'''          <term>Date</term>
'''          <description>Description</description>
'''        </listheader>
'''        <item>
'''          <term>26.08.2008</term>
'''          <description>
'''          Value property renamed to ValueResolved;
'''          ValueAbap property renamed to Value;
'''          direct manipulation of properties not possible anymore
'''          (MSS Note 1323353)
'''          </description>
'''        </item>
'''      </list>
''' <br></br>
''' </remarks>
Friend Class QDpPropertyMulti : Implements IDisposable

#Region "Properties"

    ''' <summary>
    ''' Raised only through Redisplay, so the browser can repaint the merged values without
    ''' anything being merged again.
    ''' </summary>
    Public Event RedisplayNecessary As QDpPropertyMulti.RedisplayNecessaryEventHandler
    Protected Sub OnRedisplayNecessary()
        RaiseEvent RedisplayNecessary(Me, QDaEventArgs.Empty)
    End Sub

    Private mPropertyName As String               ' The name of the property
    Private mIsInitial As Boolean                 ' Initial default value of mPropertyName NULL is interpreted as that the property
    ' values have not yet been set.
    Private mValue As Object                      ' The value of all selected items, NULL if all objects are selected, QDgConstants.Values.Multiple
    ' if multiple values are selected
    Private mValueResolved As Object              ' The resolved value of all selected items (constants and references are resolved),
    ' NULL if all objects are selected, QDgConstants.Values.Multiple if multiple values are selected
    Private mValueDefault As Object               ' The default value of all selected items, NULL if all objects are selected,
    ' QDgConstants.Values.Multiple if different values are selected
    Private mIsDefault As CheckState              ' Indicates if none or all selected objects contain the default value.
    ' Stores if default values can be provided at all
    Private mCanProvideDefault As Boolean
    ''' <summary>
    ''' Filled by ToUndo for every added property. PropertyChange reads it per element when the
    ''' merged value is Multiple, so each element gets back its own value.
    ''' </summary>
    Private mUndoBuffer As Hashtable = New Hashtable()
    ' The properties whose events this multi-property has subscribed to
    Private mProperties As ArrayList = New ArrayList()
    ' The values allowed for the property in case of multiple property selection
    Private mValuesAllowed As QDcValue
    Private mValuesAllowedRestricted As Boolean
    ''' <summary>
    ''' Starts True and is only ever ANDed with each property's IsValueAllowed, so one
    ''' disallowed value keeps it False for the whole selection.
    ''' </summary>
    Private mIsValueAllowed As Boolean = True
    ' The list of error or warning messages
    Private mMessages As QDcMessage = New QDcMessage(QDgGlobal.DisplayClassAndMethod())
    ' Is raised, if there is a change in the collection of messages stored in the property
    Public Event MessageChanged As QDpPropertyMulti.MessageChangedEventHandler
    Protected Overridable Sub OnMessageChanged(ByVal iE As EventArgs)
        RaiseEvent MessageChanged(Me, iE)
    End Sub
    ' Is raised, if a property wants to show itself within the properties browser
    Public Event VisibleRequested As QDpPropertyMulti.VisibleRequestedEventHandler
    Protected Overridable Sub OnVisibleRequested(ByVal iE As EventArgs)
        RaiseEvent VisibleRequested(Me, iE)
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Public default constructor
    ''' </summary>
    Public Sub New()
        mIsInitial = True
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="iFirstProperty">The first property that has to be added to the multi-property</param>
    Public Sub New(ByVal iFirstProperty As QDpPropertyBase)
        mIsInitial = True
        SetFirstProperty(iFirstProperty)
    End Sub

    ''' <summary>
    ''' Retrieves the name of the property.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return mPropertyName
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the ABAP value of all selected items.
    ''' </summary>
    ''' <remarks>
    ''' In contrast to properties of object the multiproperty does not
    ''' support references or constants; therefore the ABAP value
    ''' equals the resolved value. Therefore a value change
    ''' (see QDsPropertiesBrowser.Populate) is only applied
    ''' if the resolved property value has changed and the check state
    ''' is unchecked.
    ''' </remarks>
    Public ReadOnly Property Value() As Object
        Get
            Return mValue
        End Get
    End Property
    ''' <summary>
    ''' Retrieves the resolved value of all selected items.
    ''' </summary>
    Public ReadOnly Property ValueResolved() As Object
        Get
            Return mValueResolved
        End Get
    End Property
    ''' <summary>
    ''' Retrieves the default value of all selected items.
    ''' </summary>
    Public ReadOnly Property ValueDefault() As Object
        Get
            Return mValueDefault
        End Get
    End Property

    ''' <summary>
    ''' Indicates if none or all selected objects contain the default value.
    ''' </summary>
    Public ReadOnly Property IsDefault() As CheckState
        Get
            Return mIsDefault
        End Get
    End Property

    ''' <summary>
    ''' Indicates if default values can be provided at all
    ''' </summary>
    Public ReadOnly Property CanProvideDefault() As Boolean
        Get
            Return mCanProvideDefault
        End Get
    End Property

    ''' <summary>
    ''' Informs if the property contains an allowed property value for
    ''' all selected objects.
    ''' </summary>
    ''' <value>
    ''' "FALSE" indicates that at least one selected object has a property value
    ''' that is not allowed for this object
    ''' </value>
    Public ReadOnly Property IsValueAllowed() As Boolean
        Get
            Return mIsValueAllowed
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the list of error or warning messages defined for this object
    ''' </summary>
    Public ReadOnly Property Messages() As QDcMessage
        Get
            Return mMessages
        End Get
    End Property

    ''' <summary>
    ''' Add the values of a face value to the common values.
    ''' </summary>
    ''' <param name="iProperty">Property of a selected object to be added</param>
    Public Sub Add(ByVal iProperty As QDpPropertyBase)
        ' The first property seeds the merged state and every later one is merged into it.
        ' Reset also clears mIsInitial, so after a Reset the next Add merges instead of
        ' seeding.
        If mIsInitial Then
            SetFirstProperty(iProperty)
        Else
            AddProperty(iProperty)
        End If
    End Sub

    Private Sub SetFirstProperty(ByVal iProperty As QDpPropertyBase)
        mPropertyName = iProperty.Name
        mValue = iProperty.Value
        mValueResolved = iProperty.ValueResolved
        mValueDefault = iProperty.ValueDefault
        ' Seeds the AND in AddProperty. Default values are offered only if every selected
        ' property can provide one.
        mCanProvideDefault = iProperty.CanProvideDefault(Nothing)
        mIsDefault = QDgEnum.ToCheckState(iProperty.IsDefault)

        mIsInitial = False
        mValuesAllowedRestricted = iProperty.ValuesAllowedRestricted
        If mValuesAllowedRestricted Then
            ' Later unions in AddProperty act on this clone and not on the value list held by
            ' the first property.
            mValuesAllowed = CType(iProperty.ValuesAllowed.Clone(), QDcValue)
        End If

        If mIsValueAllowed Then
            mIsValueAllowed = iProperty.IsValueAllowed
        End If

        ' Messages from an earlier selection are dropped before this property's message is
        ' taken over.
        Messages.Clear()
        If Not iProperty.Message Is Nothing Then
            Messages.Add(iProperty.Message, True)
        End If

        ' Other handlers on the first property are removed before this multi-property
        ' subscribes. Later properties keep their existing handlers.
        iProperty.RemoveEventHandlers()
        mProperties.Add(iProperty)
        AddHandler iProperty.MessageChanged, AddressOf MessageChangedHandler
        AddHandler iProperty.VisibleRequested, AddressOf VisibleRequestedHandler

        iProperty.ToUndo(mUndoBuffer)
    End Sub

    ''' <summary>
    ''' To call if changes of the property value have to be stored
    ''' in the control.
    ''' </summary>
    ''' <param name="iProperty">Property to add</param>
    Private Sub AddProperty(ByVal iProperty As QDpPropertyBase)

        ' Any mismatch turns the merged value into the Multiple marker. Example: values 5, 5,
        ' 7 give 5 after two adds and Multiple after the third.
        If Not CompareValue(mValue, iProperty.Value) Then
            mValue = QDgConstants.Values.Multiple
        End If

        If Not CompareValue(mValueResolved, iProperty.ValueResolved) Then
            mValueResolved = QDgConstants.Values.Multiple
        End If

        If Not CompareValue(mValueDefault, iProperty.ValueDefault) Then
            mValueDefault = QDgConstants.Values.Multiple
        End If

        mCanProvideDefault = mCanProvideDefault AndAlso iProperty.CanProvideDefault(Nothing)
        ' Checked and Checked stays Checked, while Checked and Unchecked gives Indeterminate.
        ' Indeterminate is never left again by later adds.
        If mIsDefault <> CheckState.Indeterminate AndAlso mIsDefault <> QDgEnum.ToCheckState(iProperty.IsDefault) Then
            mIsDefault = CheckState.Indeterminate
        End If

        ' Restriction is ORed across the selection, and the allowed values become the union of
        ' the restricted lists.
        mValuesAllowedRestricted = mValuesAllowedRestricted OrElse iProperty.ValuesAllowedRestricted
        If mValuesAllowedRestricted Then
            If mValuesAllowed Is Nothing Then
                mValuesAllowed = CType(iProperty.ValuesAllowed.Clone(), QDcValue)
            Else
                mValuesAllowed.Union(iProperty.ValuesAllowed)
            End If
        End If

        If mIsValueAllowed Then
            mIsValueAllowed = iProperty.IsValueAllowed
        End If
        If Not iProperty.Message Is Nothing Then
            Messages.Add(iProperty.Message, True)
        End If

        mProperties.Add(iProperty)
        AddHandler iProperty.MessageChanged, AddressOf MessageChangedHandler
        AddHandler iProperty.VisibleRequested, AddressOf VisibleRequestedHandler

        iProperty.ToUndo(mUndoBuffer)
    End Sub

    ''' <summary>
    ''' Retrieves the property with the name name of the object iObjectItem.
    ''' </summary>
    ''' <param name="iPropertySource">The object for which the property is retrieved.</param>
    ''' <returns>
    ''' The requested property of NULL, if no such property exists for the object given.
    ''' </returns>
    Public Function PropertyGet(ByVal iPropertySource As Object) As QDpPropertyBase
        Return CType(QDpPropertyBase.PropertyGet(iPropertySource, Name), QDpPropertyBase)
    End Function

    ''' <summary>
    ''' Changes the property value of an element according to the multi-property
    ''' settings.
    ''' </summary>
    ''' <param name="iElement">Element whose property is modified</param>
    Public Function PropertyChange(ByVal iElement As QDbElement) As Boolean

        Dim lProperty As QDpPropertyBase
        Dim lChanged As Boolean
        Dim lValue As Object
        Dim lUndoItem As QDhPropertyUndo

        lProperty = PropertyGet(iElement)
        lChanged = False

        ' Indeterminate leaves the element untouched and Checked only sets the default flag.
        ' Unchecked writes the merged value, or the element's own buffered value when the
        ' merged value is Multiple. Returns True only if the element was changed.
        lValue = Value
        Select Case IsDefault
            Case CheckState.Indeterminate
                ' do nothing
            Case CheckState.Checked
                If Not lProperty.IsDefault Then
                    lProperty.IsDefault = True
                    lChanged = True
                End If
            Case CheckState.Unchecked
                If QDgConstants.Values.IsMultiple(lValue) Then
                    ' The element must have been added before, otherwise no undo entry exists
                    ' for it.
                    lUndoItem = CType(mUndoBuffer.Item(iElement), QDhPropertyUndo)
                    lValue = lUndoItem.Value

                    ' An element that was on its default keeps its default value rather than
                    ' the buffered one.
                    If lProperty.IsDefault Then
                        lValue = lProperty.ValueDefault()
                    End If
                End If

                ' Also writes when the value is equal but the property is still flagged as
                ' default, so the flag gets cleared.
                If Not CompareValue(lProperty.Value, lValue) OrElse _
                   lProperty.IsDefault Then
                    lProperty.IsDefault = False
                    lProperty.Value = lValue
                    lChanged = True
                End If
        End Select

        Return lChanged
    End Function

    ''' <summary>
    ''' Two Nothing values are equal. Equals is tried from both sides, so a match is found if
    ''' either side's Equals accepts the other.
    ''' </summary>
    Private Shared Function CompareValue(ByVal iValue1 As Object, ByVal iValue2 As Object) As Boolean
        ' check for null value
        If iValue1 Is Nothing AndAlso iValue2 Is Nothing Then
            Return True
        End If

        ' no null value
        If Not iValue1 Is Nothing AndAlso iValue1.Equals(iValue2) Then
            Return True
        End If

        ' now consider equals method as symmetric
        If Not iValue2 Is Nothing AndAlso iValue2.Equals(iValue1) Then
            Return True
        End If

        Return False
    End Function

    Public Overridable ReadOnly Property ValuesAllowedRestricted() As Boolean
        Get
            Return mValuesAllowedRestricted
        End Get
    End Property

    Public Overridable Function ValuesAllowed() As QDcValue
        Return mValuesAllowed
    End Function

    Private Sub MessageChangedHandler(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs)
        Dim lIndex As Integer
        Dim lMessageItem As QDbMessage

        Dim lProperty As QDpPropertyBase = DirectCast(iSender, QDpPropertyBase)

        ' Remove all messages previously taken from the sender.
        lMessageItem = Nothing

        lIndex = 0
        Do While lIndex < Messages.Count
            lMessageItem = Messages.Item(lIndex)
            ' Only messages taken from the sender are removed, and messages of the other
            ' selected properties stay.
            If lMessageItem.Property Is iSender Then
                Messages.RemoveAt(lIndex)
                ' Stepping back after RemoveAt keeps the item that moved into this slot from
                ' being skipped.
                lIndex = lIndex - 1
            End If
            lIndex = lIndex + 1
        Loop

        ' The sender's current message replaces the ones removed above.
        If Not lProperty.Message Is Nothing Then
            mMessages.Add(lProperty.Message, True)
        End If

        OnMessageChanged(System.EventArgs.Empty)
    End Sub

    Private Sub VisibleRequestedHandler(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs)
        OnVisibleRequested(iEventArgs)
    End Sub

    Public Sub Redisplay()
        OnRedisplayNecessary()
    End Sub

    ''' <summary>
    ''' Sets an explicit merged value and check state. Resolved and default values are cleared
    ''' and default provision is turned off. Pass iClearUndo False to keep the buffered
    ''' per-element values for a later PropertyChange.
    ''' </summary>
    Public Sub Reset(ByVal iValue As Object, ByVal iIsDefault As System.Windows.Forms.CheckState, Optional ByVal iClearUndo As Boolean = True)
        mValue = iValue
        mValueResolved = Nothing
        mValueDefault = Nothing
        mCanProvideDefault = False

        mIsDefault = iIsDefault
        mIsInitial = False

        mValuesAllowedRestricted = False

        ' reset the undo buffer
        If iClearUndo Then
            mUndoBuffer.Clear()
        End If
    End Sub

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' Remove event handler to avoid memory leaks.
    ''' </summary>
    Protected Overridable Sub RemoveEventHandlers()
        ' Clearing the event backing fields detaches every subscriber at once.
        MessageChangedEvent = Nothing
        VisibleRequestedEvent = Nothing
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not Me.Messages Is Nothing Then
                    Me.Messages.Clear()
                End If

                ' remove the event handlers
                RemoveEventHandlers()
                For Each lProperty As QDpPropertyBase In mProperties
                    RemoveHandler lProperty.MessageChanged, AddressOf MessageChangedHandler
                    RemoveHandler lProperty.VisibleRequested, AddressOf VisibleRequestedHandler
                Next
                mProperties.Clear()
            End If
        End If
        ' Set even when called with disposing False, so a later Dispose(True) does no cleanup.
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Release the resources.
    ''' </summary>
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    Public Delegate Sub MessageChangedEventHandler(ByVal iSender As Object, ByVal iE As System.EventArgs)
    Public Delegate Sub RedisplayNecessaryEventHandler(ByVal iSource As Object, ByVal iE As QDaEventArgs)
    Public Delegate Sub VisibleRequestedEventHandler(ByVal iSender As Object, ByVal iE As System.EventArgs)

End Class 'QDpPropertyMulti

#End Region
