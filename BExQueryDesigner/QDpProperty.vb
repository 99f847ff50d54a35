' Base for the designer's named property objects: each one holds an optional explicit value for
' its owner. When no value is set, it resolves one from a same-named property on the owner's
' parent, or else from a "<Name>Default" member of the owner, both found by reflection. Setting a
' value raises ValueChanged only on an actual change. Values can be snapshotted into
' QDhPropertyUndo objects, alone or in a Hashtable keyed by owner, and restored later. Subclasses
' override pValue, ValuesAllowed and related members to restrict values and react to them.
Option Explicit On 
Option Strict On

Imports System
Imports System.Reflection

Partial Friend MustInherit Class QDpPropertyBase
    ''' <summary>
    ''' Explicit value; Nothing means the property is at its default, which is what IsDefault
    ''' reports.
    ''' </summary>
    Private mValue As Object
    Protected ReadOnly pPropertyName As String
    Public pOwner As IQDCollectionEntry
    Protected pValuesAllowedRestricted As Boolean

#Region " Property "
    Protected Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        Me.pPropertyName = iPropertyName
        Me.pOwner = iOwner
    End Sub 'New

#Region " Changes: No Undo "
    Public Event ValueChanged(ByVal source As Object, ByVal e As QDaEventArgs)
    Protected Sub OnValueChanged()
        RaiseEvent ValueChanged(Me, QDaEventArgs.Empty)
    End Sub 'OnValueChanged
#End Region 'Changes: No Undo

    ''' <summary>
    ''' Two properties are equal only when they hold the same value object by reference, have the
    ''' same name and have the same owner object. Equal values held in different objects compare
    ''' unequal.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal iProperty As Object) As Boolean
        If TypeOf iProperty Is QDpPropertyBase Then
            Dim lProperty As QDpPropertyBase = CType(iProperty, QDpPropertyBase)
            If Me.pValue IsNot lProperty.pValue OrElse pPropertyName <> lProperty.pPropertyName OrElse Me.pOwner IsNot lProperty.pOwner Then
                Return False
            End If
            Return True
        Else
            Return False
        End If
    End Function 'Equals

    Public Function ToUndo() As QDhPropertyUndo
        Return New QDhPropertyUndo(Me.Name, Me.Value, Me.IsDefault)
    End Function 'ToUndo

    ''' <summary>
    ''' Snapshots are keyed by owner, and an owner already present is skipped, so only the first
    ''' snapshot taken for an owner is kept.
    ''' </summary>
    Public Sub ToUndo(ByRef cUndo As Hashtable)
        Dim u As QDhPropertyUndo

        u = Me.ToUndo()
        If (Not cUndo.Contains(pOwner)) Then
            cUndo.Add(pOwner, u)
        End If
    End Sub 'ToUndo

    ''' <summary>
    ''' Snapshots of a differently named property are ignored. A default snapshot only clears the
    ''' value, so its stored Value is not applied.
    ''' </summary>
    Public Sub FromUndo(ByVal iUndo As QDhPropertyUndo)
        If Me.Name = iUndo.Name Then
            Me.IsDefault = iUndo.IsDefault
            If Not iUndo.IsDefault Then Me.Value = iUndo.Value
        End If
    End Sub 'FromUndo

    Public Sub FromUndo(ByVal iNamedObject As IQDNamedObject, ByVal iUndo As Hashtable)
        Dim u As QDhPropertyUndo

        u = CType(iUndo.Item(iNamedObject), QDhPropertyUndo)
        Me.FromUndo(u)
    End Sub 'FromUndo

    Protected Overridable Property pValue() As Object
        Get
            Return Me.mValue
        End Get
        Set(ByVal Value As Object)
            ' ValueChanged is raised only on a real change. Clearing an already empty value does
            ' nothing, and a new value is compared with Equals, so storing "P" over an existing
            ' "P" raises no event.
            If Value Is Nothing Then
                If Me.mValue IsNot Nothing Then
                    Me.mValue = Nothing
                    Me.OnValueChanged()
                End If
            Else
                If Not Value.Equals(Me.mValue) Then
                    Me.mValue = Value
                    Me.OnValueChanged()
                End If
            End If
        End Set
    End Property 'pValue

    ''' <summary>
    ''' The parent is tried first: a same-named property object on the parent supplies its resolved
    ''' value, which may itself come from that property's own parent. Only without one is the
    ''' owner's "&lt;Name&gt;Default" member read. Example: for "ParameterSelection" with no such
    ''' property on the parent, the owner's ParameterSelectionDefault is read if it exists;
    ''' otherwise the result is Nothing.
    ''' </summary>
    Protected Overridable Function pValueDefault() As Object
        Dim parent As Object
        Dim p As QDpPropertyBase
        Dim res As Object

        p = Nothing
        res = Nothing


        parent = Me.GetParent()
        If parent IsNot Nothing Then p = PropertyGet(parent)
        If p IsNot Nothing Then
            res = p.ValueResolved
        ElseIf Me.CanProvideDefault Then
            res = Me.ValueGetDefault(pOwner)
        End If

        Return res
    End Function 'pValueDefault

    Public Event MessageChanged(ByVal iSender As Object, ByVal iE As EventArgs)
    Protected Overridable Sub OnMessageChanged(ByVal iE As EventArgs)
        RaiseEvent MessageChanged(Me, iE)
    End Sub 'OnMessageChanged

    Public Event VisibleRequested(ByVal iSender As Object, ByVal iE As EventArgs)
    Protected Overridable Sub OnVisibleRequested(ByVal iE As EventArgs)
        RaiseEvent VisibleRequested(Me, iE)
    End Sub 'OnVisibleRequested

#Region " Property "

#Region " Composites "
    Public ReadOnly Property Name() As String
        Get
            Return pPropertyName
        End Get
    End Property 'Name

#End Region 'Composites

    ''' <summary>
    ''' Setting False does nothing; only setting True clears the explicit value.
    ''' </summary>
    Public Overridable Property IsDefault() As Boolean
        Get
            Return Me.pValue Is Nothing
        End Get
        Set(ByVal Value As Boolean)
            If Value Then Me.pValue = Nothing
        End Set
    End Property 'IsDefault


    Public Overridable Property Value() As Object
        Get
            Return Me.pValue
        End Get
        Set(ByVal Value As Object)
            Me.pValue = Value
        End Set
    End Property 'Value

    Public Overridable Function ValueDefault() As Object
        Return Me.pValueDefault()
    End Function 'ValueDefault

    Public Overridable Function ValueResolved() As Object
        ' Per-instance re-entry guard: if resolving the default leads back into this same object's
        ' ValueResolved, the inner call returns the raw Value instead of recursing. The Finally
        ' block resets the flag even when default resolution throws.
        Static proVaR As Boolean

        If Not proVaR Then
            proVaR = True
            Dim value As Object = Nothing
            Try
                If Me.IsDefault Then
                    value = Me.ValueDefault
                Else
                    value = Me.Value
                End If
            Finally
                proVaR = False
            End Try
            Return value

        Else
            Return Me.Value
        End If
    End Function 'ValueResolved

    Public Overridable Property Message() As QDbMessage
        Get
            Return pMessage
        End Get 'Message
        Set(ByVal Value As QDbMessage)
            If Value IsNot pMessage Then
                pMessage = Value
                OnMessageChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Sub EnsureVisible()
        OnVisibleRequested(QDaEventArgs.Empty)
    End Sub 'EnsureVisible
#End Region 'Property

    ''' <summary>
    ''' Detaches all MessageChanged and VisibleRequested handlers by clearing the events' backing
    ''' fields; ValueChanged handlers stay attached.
    ''' </summary>
    Public Sub RemoveEventHandlers()
        Me.MessageChangedEvent = Nothing
        Me.VisibleRequestedEvent = Nothing
    End Sub 'RemoveEventHandlers

#End Region 'Property

#Region " Property Meta Data "
    Protected Function GetParent() As Object
        Dim ipp As IQDPropertyProvider
        Dim parent As Object

        parent = Nothing
        If TypeOf pOwner Is IQDPropertyProvider Then
            ipp = CType(pOwner, IQDPropertyProvider)
            parent = ipp.PropertyParent(Me)
            ' A parent that is the owner itself is treated as no parent, so the default lookup
            ' does not return to the owner.
            If parent Is pOwner Then
                parent = Nothing
            End If
        End If

        Return parent
    End Function 'GetParent

    ''' <summary>
    ''' Returns True when the parent exposes a member with this property's name, or the owner
    ''' exposes "&lt;Name&gt;Default". It checks only that the member exists, so pValueDefault can
    ''' still end up with Nothing.
    ''' </summary>
    Public Overridable Function CanProvideDefault(Optional ByVal iParent As Object = Nothing) As Boolean
        Dim bf As BindingFlags
        bf = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.GetProperty

        If iParent Is Nothing Then iParent = Me.GetParent()
        Dim found As Boolean

        If iParent IsNot Nothing Then
            Dim t As Type
            t = iParent.GetType
            found = (t.GetMember(pPropertyName, bf).Length > 0)
        End If

        If found = False Then
            Dim t As Type
            t = pOwner.GetType
            found = t.GetMember(pPropertyName & "Default", bf).Length > 0
        End If

        Return found
    End Function 'CanProvideDefault

    ''' <summary>
    ''' Reads a property by name through reflection, including non-public ones, and returns Nothing
    ''' when no member of that name exists. iPropertySource must not be Nothing, because GetType is
    ''' called on it.
    ''' </summary>
    Public Shared Function PropertyGet(ByVal iPropertySource As Object, ByVal iPropertyName As String) As Object
        Dim type As Type
        Dim bf As BindingFlags
        Dim res As Object

        type = iPropertySource.GetType
        res = Nothing
        bf = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.GetProperty
        If type.GetMember(iPropertyName, bf).Length > 0 Then
            res = type.InvokeMember(iPropertyName, bf, Nothing, iPropertySource, Nothing)
        End If

        Return res
    End Function 'PropertyGet

    Private Function ValueGetDefault(ByVal iPropertySource As Object) As Object
        Return PropertyGet(iPropertySource, Me.Name & "Default")
    End Function 'ValueGetDefault

    Public Function PropertyGet(ByVal iPropertySource As Object) As QDpPropertyBase

        ' A property named Name is never looked up on a parent, so it gets no inherited value.
        If Me.Name = "Name" Then
            Return Nothing
        Else
            Return CType(PropertyGet(iPropertySource, Me.Name), QDpPropertyBase)
        End If

    End Function 'PropertyGet


    Public Overridable ReadOnly Property ValuesAllowedRestricted() As Boolean
        Get
            Return Me.pValuesAllowedRestricted
        End Get
    End Property 'ValuesAllowedRestricted

    Public Overridable Function ValuesAllowed() As QDcValue
        Return Nothing
    End Function 'ValuesAllowed

    Public Overridable ReadOnly Property IsValueAllowed() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region 'Property Meta Data

End Class 'QDpPropertyBase


''' <summary>
''' Snapshot of one property's name, value and default flag, written by ToUndo and read by FromUndo,
''' which applies it only to a property with the same name.
''' </summary>
Friend Class QDhPropertyUndo
    Public Name As String
    Public Value As Object
    Public IsDefault As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal iName As String, ByVal iValue As Object, ByVal iIsDefault As Boolean)
        Me.Name = iName
        Me.Value = iValue
        Me.IsDefault = iIsDefault
    End Sub
End Class 'QDhPropertyUndo
