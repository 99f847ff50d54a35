' Converts layout settings between a QDdLayoutBase instance, a short text form and designer code.
' The text form is a semicolon list such as "Vertical; Width:120; Space:4; NoResize". ConvertFrom
' parses it token by token. ConvertTo writes it back with only the properties whose descriptors
' report a non-default value, so the two round-trip. For code generation, ConvertTo returns an
' InstanceDescriptor for the four-argument constructor, and CreateInstance rebuilds an object from
' the grid's property dictionary. QDdLayoutProperty is a component variant that starts out
' Horizontal, matching its DefaultValue attribute, so ShouldSerializeValue treats Horizontal as
' its default.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Globalization
Imports System.Reflection

Friend Class QDhLayoutBaseConverter
    Inherits Syncfusion.ComponentModel.ByteStreamTypeConverter
    ' Methods
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Property-grid path: when a sub-property is edited, the grid passes all current values in
    ''' propertyValues and a new instance replaces the old one. The keys must match the four
    ''' property names.
    ''' </summary>
    Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal propertyValues As System.Collections.IDictionary) As Object
        Dim sLayoutBase As New QDdLayoutBase
        sLayoutBase.LayoutDirection = CType(propertyValues("LayoutDirection"), QDeLayoutDirection)
        sLayoutBase.MinimumItemWidth = CInt(propertyValues("MinimumItemWidth"))
        sLayoutBase.ItemSpace = CInt(propertyValues("ItemSpace"))
        sLayoutBase.ResizeContainer = CBool(propertyValues("ResizeContainer"))
        Return sLayoutBase
    End Function

    ''' <summary>
    ''' Returning True is what tells the grid to call CreateInstance instead of setting
    ''' sub-properties on the existing object.
    ''' </summary>
    Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Strings are accepted so the text form can be typed directly into the grid; any other source
    ''' type is left to the base converter.
    ''' </summary>
    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    ''' <summary>
    ''' Reads the number of a "key:number" token. For example, "width:120" splits into "width" and
    ''' "120" and yields 120. Val stops at the first non-numeric character, so "space: 4px" yields
    ''' 4.
    ''' </summary>
    Private Function GetInteger(ByVal iValue As String) As Integer
        Dim sValues() As String = iValue.Split(New Char() {CChar(":")})
        Return CInt(Val(sValues(1)))
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object

        ' Non-string values skip parsing and fall through to the base converter at the end.
        If TypeOf value Is String Then
            Dim sValues() As String = value.ToString.Split(New Char() {CChar(";")})
            Dim s As String
            If sValues.Length > 0 Then
                Dim sLayoutBase As New QDdLayoutBase
                For Each s In sValues
                    ' Tokens are trimmed and lowercased with the given culture, so " NoResize" and
                    ' "noresize" match alike.
                    s = s.Trim.ToLower(culture)
                    ' Select Case True takes the first Case whose prefix matches, and tokens that
                    ' match none are ignored. A later token overrides an earlier one, so
                    ' "Horizontal; Vertical" ends Vertical. No token sets ResizeContainer back to
                    ' True, and properties not named keep the value the new instance starts with.
                    Select Case True
                        Case s.StartsWith("horizontal")
                            sLayoutBase.LayoutDirection = QDeLayoutDirection.Horizontal
                        Case s.StartsWith("vertical")
                            sLayoutBase.LayoutDirection = QDeLayoutDirection.Vertical
                        Case s.StartsWith("width")
                            sLayoutBase.MinimumItemWidth = GetInteger(s)
                        Case s.StartsWith("space")
                            sLayoutBase.ItemSpace = GetInteger(s)
                        Case s.StartsWith("noresize")
                            sLayoutBase.ResizeContainer = False
                    End Select
                Next
                Return sLayoutBase
            End If
        End If

        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If destinationType Is GetType(InstanceDescriptor) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' Designer code path: an InstanceDescriptor lets the serializer emit a constructor call
        ' with the four current values instead of separate property assignments.
        Dim sToInstance As Boolean = destinationType Is GetType(InstanceDescriptor)
        Dim sIsLayout As Boolean = TypeOf value Is QDdLayoutBase
        If sToInstance AndAlso sIsLayout Then
            Dim sLayoutBase As QDdLayoutBase = CType(value, QDdLayoutBase)
            Dim sArgTypes() As Type = New Type(3) {}
            sArgTypes(0) = GetType(QDeLayoutDirection)
            sArgTypes(1) = GetType(Integer)
            sArgTypes(2) = GetType(Integer)
            sArgTypes(3) = GetType(Boolean)
            ' The argument types must follow the constructor's parameter order exactly. If no such
            ' public constructor exists, the lookup gives Nothing and the request drops to the
            ' base converter.
            Dim sCtor As ConstructorInfo = GetType(QDdLayoutBase).GetConstructor(sArgTypes)
            If Not sCtor Is Nothing Then
                Dim sArgValues() As Object = New Object(3) {}
                sArgValues(0) = sLayoutBase.LayoutDirection
                sArgValues(1) = sLayoutBase.MinimumItemWidth
                sArgValues(2) = sLayoutBase.ItemSpace
                sArgValues(3) = sLayoutBase.ResizeContainer
                Return New InstanceDescriptor(CType(sCtor, MemberInfo), CType(sArgValues, ICollection))
            End If
        ElseIf destinationType Is GetType(String) AndAlso TypeOf value Is QDdLayoutBase Then
            Dim sLayoutBase As QDdLayoutBase = CType(value, QDdLayoutBase)
            ' ShouldSerializeValue is False when a value equals its declared default, which keeps
            ' the text short. For example, an object whose only change is width 80 gives
            ' "Width:80; ".
            Dim sProps As PropertyDescriptorCollection = TypeDescriptor.GetProperties(sLayoutBase)
            Dim sResult As String = ""
            ' Find with True ignores case when matching the property name.
            Dim sDesc As PropertyDescriptor = sProps.Find("LayoutDirection", True)
            If sDesc.ShouldSerializeValue(sLayoutBase) Then
                sResult = sLayoutBase.LayoutDirection.ToString + "; "
            End If
            sDesc = sProps.Find("MinimumItemWidth", True)
            If sDesc.ShouldSerializeValue(sLayoutBase) Then
                sResult += "Width:" + sLayoutBase.MinimumItemWidth.ToString + "; "
            End If
            sDesc = sProps.Find("ItemSpace", True)
            If sDesc.ShouldSerializeValue(sLayoutBase) Then
                sResult += "Space:" + sLayoutBase.ItemSpace.ToString + "; "
            End If
            sDesc = sProps.Find("ResizeContainer", True)
            ' ResizeContainer appears only as the "NoResize" flag, the one form ConvertFrom
            ' understands for it.
            If (Not sLayoutBase.ResizeContainer) AndAlso sDesc.ShouldSerializeValue(sLayoutBase) Then
                sResult += "NoResize"
            End If
            ' Each written token except NoResize ends with "; ", and an object with all default
            ' values gives an empty string.
            Return sResult
        End If
        ' Any other destination or value type goes to the base converter.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

''' <summary>
''' Visualisation of properties of QDdLayoutBase
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ComponentConverter))> _
Friend Class QDdLayoutProperty
    Inherits QDdLayoutBase

#Region " Component Designer generated code "

    ''' <summary>
    ''' Constructor for designer-generated code; adding the instance to the container ties its
    ''' disposal to that container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        OnNew()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The private container is released only on explicit disposal, not on the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer.
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' Makes the initial direction Horizontal to match the DefaultValue attribute on
    ''' LayoutDirection. If the two disagreed, a new object would be treated as non-default when
    ''' serialized.
    ''' </summary>
    Private Sub OnNew()
        MyBase.LayoutDirection = QDeLayoutDirection.Horizontal
    End Sub

#Region " Properties "

    ''' <summary>
    ''' The setter goes through SetLayoutContainer rather than the field, while the getter reads
    ''' pLayoutContainer directly.
    ''' </summary>
    <System.ComponentModel.Description("The panel on which layout is performed")> _
    Public Property LayoutContainer() As System.Windows.Forms.ScrollableControl
        Get
            Return pLayoutContainer
        End Get
        Set(ByVal Value As System.Windows.Forms.ScrollableControl)
            SetLayoutContainer(Value)
        End Set
    End Property

    ''' <summary>
    ''' Overridden only to attach the Horizontal default; get and set pass straight through to the
    ''' base.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(QDeLayoutDirection), "Horizontal")> _
    Public Overrides Property LayoutDirection() As QDeLayoutDirection
        Get
            Return MyBase.LayoutDirection
        End Get
        Set(ByVal Value As QDeLayoutDirection)
            MyBase.LayoutDirection = Value
        End Set
    End Property

#End Region

End Class
