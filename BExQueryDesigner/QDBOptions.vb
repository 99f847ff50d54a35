' Holds the query designer's user options as one shared instance, each with a built-in default,
' and exposes them as annotated properties so a property grid can show, group and reset them.
' Creating the instance builds a SOAP formatter restricted by a nested binder and immediately
' loads a serialized Data snapshot from the options file, copying each field through the property
' setters. The setters of the appearance, dialog and layout options raise a change event only when
' the value actually differs; the test settings raise none. DoLayoutCommand turns the chosen
' layout into a predefined command and runs it through a command manager.
#Region "Imports"

Imports dramevel.bi.et.bexcom
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO
Imports System.Drawing
Imports System.ComponentModel

#End Region

Friend NotInheritable Class QDbOptions

#Region "Variables"

    ''' <summary>
    ''' The only instance, created on first use of the class; the private constructor keeps others
    ''' from being made, and the instance has already tried to load the options file by the time any
    ''' caller can read it.
    ''' </summary>
    Public Shared ReadOnly Options As New QDbOptions

#Region "Themed"

    Private Const cThemed As Boolean = True
    Private mThemed As Boolean = cThemed

#End Region

#Region "DrawStyle"

    Private Const cDrawStyleName As String = "Custom"
    Private Const cDrawStyle As QDeDefaultStyles = QDeDefaultStyles.Custom
    Private mDrawStyle As QDeDefaultStyles = cDrawStyle

#End Region

#Region "PropertyColor"

    Private Const cPropertyColor As String = "LightSteelBlue"
    ''' <summary>
    ''' Built from the known color name so it matches the value that LoadDefault restores and the
    ''' one the DefaultValue attribute names.
    ''' </summary>
    Private mPropertyColor As Color = color.FromName(cPropertyColor)

#End Region

#Region "ModalDialogs"

    Private Const cModalDialogs As Boolean = False
    Private mModalDialogs As Boolean = cModalDialogs

#End Region

#Region "AlternativeOpen"

    Private Const cAlternativeOpen As Boolean = False
    Private mAlternativeOpen As Boolean = cAlternativeOpen

#End Region

#Region "AlternativeSave"

    Private Const cAlternativeSave As Boolean = False
    Private mAlternativeSave As Boolean = cAlternativeSave

#End Region

#Region "IsTestCase"

    Private Const cIsTestCase As Boolean = False
    Private mIsTestCase As Boolean = cIsTestCase

#End Region

#Region "DefaultTexts"

    Private Const cDefaultTexts As Boolean = False
    Private mDefaultTexts As Boolean = cDefaultTexts

#End Region

#Region "TestLayout"

    Private Const cTestLayout As String = ""
    Private mTestLayout As String = ""

#End Region

#Region "Layout"

    Private Const cLayout As QDeLayout = QDeLayout.Default
    Private mLayout As QDeLayout = cLayout

#End Region

#Region "Data-Structure"

    ''' <summary>
    ''' Serializable snapshot of every option, so the whole set is read in a single Deserialize
    ''' call; its field types are the ones the DataBinder lets through.
    ''' </summary>
    <Serializable()> _
    Private Structure Data
        Public Themed As Boolean
        Public DrawStyle As QDeDefaultStyles
        Public PropertyColor As Color
        Public ModalDialogs As Boolean
        Public AlternativeOpen As Boolean
        Public AlternativeSave As Boolean
        Public IsTestCase As Boolean
        Public DefaultTexts As Boolean
        Public TestLayout As String
        Public Layout As QDeLayout

        ''' <summary>
        ''' Takes the values in the same order as the fields are declared.
        ''' </summary>
        Public Sub New(ByVal iThemed As Boolean, ByVal iDrawStyle As QDeDefaultStyles, _
                       ByVal iPropertyColor As Color, ByVal iModalDialogs As Boolean, _
                       ByVal iAlterantiveOpen As Boolean, ByVal iAlternativeSave As Boolean, _
                       ByVal iIsTestCase As Boolean, ByVal iDefaultTexts As Boolean, _
                       ByVal iTestLayout As String, ByVal iLayout As QDeLayout)
            Themed = iThemed
            DrawStyle = iDrawStyle
            PropertyColor = iPropertyColor
            ModalDialogs = iModalDialogs
            AlternativeOpen = iAlterantiveOpen
            AlternativeSave = iAlternativeSave
            IsTestCase = iIsTestCase
            DefaultTexts = iDefaultTexts
            TestLayout = iTestLayout
            Layout = iLayout
        End Sub
    End Structure

#End Region

#Region "file-related"
    Private mData As Data
    Private Const mFileName As String = "Options.xml"
    ''' <summary>
    ''' The formatter is created once in the constructor, while the stream is opened anew on each
    ''' Load and closed when Load ends.
    ''' </summary>
    Private mFormatter As IFormatter = Nothing
    Private mStream As Stream = Nothing
#End Region

#End Region

#Region "ThemedChanged"
    Public Delegate Sub ThemedChangedEventHandler()
    Public Event ThemedChanged As ThemedChangedEventHandler
#End Region

#Region "Themed"
    <Description("Themed output on a themed OS")> _
    <Category("Appeareance")> _
    <DefaultValue(True)> _
    Public Property Themed() As Boolean
        Get
            Return mThemed
        End Get
        Set(ByVal Value As Boolean)
            ' Comparing first means that assigning the current value, as Load and LoadDefault do
            ' for unchanged options, raises no event.
            If mThemed <> Value Then
                mThemed = Value
                RaiseEvent ThemedChanged()
            End If
        End Set
    End Property
#End Region

#Region "DrawStyleChanged"
    Public Delegate Sub DrawStyleChangedEventHandler()
    Public Event DrawStyleChanged As DrawStyleChangedEventHandler
#End Region

#Region "DrawStyle"
    <Description("Style to use for drawing default boxes")> _
    <Category("Appeareance")> _
    <DefaultValue(GetType(QDeDefaultStyles), cDrawStyleName)> _
    Public Property DrawStyle() As QDeDefaultStyles
        Get
            Return mDrawStyle
        End Get
        Set(ByVal Value As QDeDefaultStyles)
            If mDrawStyle <> Value Then
                mDrawStyle = Value
                RaiseEvent DrawStyleChanged()
            End If
        End Set
    End Property
#End Region

#Region "PropertyColorChanged"
    Public Delegate Sub PropertyColorChangedEventHandler()
    Public Event PropertyColorChanged As PropertyColorChangedEventHandler
#End Region

#Region "PropertyColor"
    <Description("Color of property frames")> _
    <Category("Coloring")> _
    <DefaultValue(GetType(Color), cPropertyColor)> _
    Public Property PropertyColor() As Color
        Get
            Return mPropertyColor
        End Get
        Set(ByVal Value As Color)
            ' Color.Equals also compares whether the color is named, so a color with the same ARGB
            ' but created another way still counts as a change and raises the event.
            If Not mPropertyColor.Equals(Value) Then
                mPropertyColor = Value
                RaiseEvent PropertyColorChanged()
            End If
        End Set
    End Property
#End Region

#Region "ModalDialogsChanged"
    Public Delegate Sub ModalDialogsChangedEventHandler()
    Public Event ModalDialogsChanged As ModalDialogsChangedEventHandler
#End Region

#Region "ModalDialogs"
    <Description("Use modal dialog display")> _
    <Category("Behaviour")> _
    <DefaultValue(cModalDialogs)> _
    Public Property ModalDialogs() As Boolean
        Get
            Return mModalDialogs
        End Get
        Set(ByVal Value As Boolean)
            If Not mModalDialogs.Equals(Value) Then
                mModalDialogs = Value
                RaiseEvent ModalDialogsChanged()
            End If
        End Set
    End Property
#End Region

#Region "AlternativeOpen"
    <Description("Use an alternative open dialog instead of using OpenSaveServices")> _
    <Category("TestSettings")> _
    <DefaultValue(cAlternativeOpen)> _
    Public Property AlternativeOpen() As Boolean
        Get
            Return mAlternativeOpen
        End Get
        Set(ByVal Value As Boolean)
            ' Test settings are plain stores with no change event, so code that uses them must
            ' read the new value itself.
            mAlternativeOpen = Value
        End Set
    End Property
#End Region

#Region "AlternativeSave"
    <Description("Use an alternative save dialog instead of using OpenSaveServices")> _
    <Category("TestSettings")> _
    <DefaultValue(cAlternativeSave)> _
    Public Property AlternativeSave() As Boolean
        Get
            Return mAlternativeSave
        End Get
        Set(ByVal Value As Boolean)
            mAlternativeSave = Value
        End Set
    End Property
#End Region

#Region "IsTestCase"
    <Description("Is query designer running in a test case")> _
    <Category("TestSettings")> _
    <DefaultValue(cIsTestCase)> _
    Public Property IsTestCase() As Boolean
        Get
            Return mIsTestCase
        End Get
        Set(ByVal Value As Boolean)
            mIsTestCase = Value
        End Set
    End Property
#End Region

#Region "DefaultTexts"
    <Description("Use default texts instead of loading texts from server")> _
    <Category("TestSettings")> _
    <DefaultValue(cDefaultTexts)> _
    Public Property DefaultTexts() As Boolean
        Get
            Return mDefaultTexts
        End Get
        Set(ByVal Value As Boolean)
            mDefaultTexts = Value
        End Set
    End Property
#End Region

#Region "TestLayout"
    <Description("Name of the xml-file that holds the layout configuration.")> _
    <Category("TestSettings")> _
    <DefaultValue(cTestLayout)> _
    Public Property TestLayout() As String
        Get
            Return mTestLayout
        End Get
        Set(ByVal Value As String)
            mTestLayout = Value
        End Set
    End Property
#End Region

#Region "QDLayoutChanged"
    Public Delegate Sub QDLayoutChangedEventHandler()
    Public Event QDLayoutChanged As QDLayoutChangedEventHandler
#End Region

#Region "Layout"
    <Description("Layout of Query Designer")> _
    <Category("Layout")> _
    <DefaultValue(cLayout)> _
    Public Property Layout() As QDeLayout
        Get
            Return mLayout
        End Get
        Set(ByVal Value As QDeLayout)
            ' Same change check as the other evented setters, so QDLayoutChanged fires only when
            ' the layout really switches.
            If Not mLayout.Equals(Value) Then
                mLayout = Value
                RaiseEvent QDLayoutChanged()
            End If
        End Set
    End Property
#End Region

#Region "Public"
    ''' <summary>
    ''' Looks up a predefined command by name for the current layout and executes it; for a layout
    ''' value not handled below, or when the manager returns no command, nothing runs.
    ''' </summary>
    Public Sub DoLayoutCommand(ByVal iCommandManager As QDbCommandManager)
        Dim lCommand As QDbCommandBase = Nothing
        ' Reads the layout from the global options object, not from this instance's field.
        Select Case QDgGlobal.Options.Layout
            Case QDeLayout.Default
                lCommand = iCommandManager.CommandGet("PredefinedDefault")
            Case QDeLayout.QD3xStyle
                lCommand = iCommandManager.CommandGet("PredefinedOldQueryDesigner")
        End Select
        If Not lCommand Is Nothing Then
            iCommandManager.DoExecuteCommand(lCommand)
        End If
    End Sub
#End Region ' Public

#Region "Private"
    ''' <summary>
    ''' Private so Options stays the single instance; the binder must be set before Load, since
    ''' deserialization resolves types through it.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        mFormatter = New SoapFormatter
        mFormatter.Binder = New DataBinder
        Load()

    End Sub

    ''' <summary>
    ''' Opens the options file read-only, letting other readers share it, and deserializes one Data
    ''' value from it; a missing file leaves every current value untouched, while a file that fails
    ''' to read falls back to all defaults.
    ''' </summary>
    Public Function Load() As Boolean
        Dim ShowErrorMessage As Boolean = True
        mStream = Nothing
        ' The name has no folder, so it is resolved against the process's current directory.
        If System.IO.File.Exists(mFileName) Then
            mStream = New System.IO.FileStream(mFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
        End If
        If mStream Is Nothing Then
            ShowErrorMessage = False
        Else
            Try
                mData = CType(mFormatter.Deserialize(mStream), Data)
                ' Going through the properties rather than the fields makes each changed value
                ' raise its event, keeping listeners in sync when Load is called after the
                ' constructor.
                Themed = mData.Themed
                DrawStyle = mData.DrawStyle
                PropertyColor = mData.PropertyColor
                ModalDialogs = mData.ModalDialogs
                AlternativeOpen = mData.AlternativeOpen
                AlternativeSave = mData.AlternativeSave
                IsTestCase = mData.IsTestCase
                DefaultTexts = mData.DefaultTexts
                TestLayout = mData.TestLayout
                Layout = mData.Layout
            Catch ex As Exception
                ' Any error, including a type refused by DataBinder, resets every option, so
                ' values already copied from a partly read snapshot are overwritten rather than
                ' mixed with old ones.
                LoadDefault()
            Finally
                ' Runs on success and on failure, so the file handle is released either way.
                mStream.Close()
            End Try
        End If
    End Function

    Private NotInheritable Class DataBinder
        Inherits SerializationBinder
        ''' <summary>
        ''' Only the Data structure and the types of its non-Boolean fields may be created while
        ''' reading the file; any other type name in the stream stops deserialization.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' With throwOnError False an unknown name yields Nothing, which matches none of the
            ' allowed types and so ends in the exception below.
            Dim lType As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If lType Is GetType(Data) OrElse lType Is GetType(Color) OrElse _
               lType Is GetType(QDeDefaultStyles) OrElse lType Is GetType(QDeLayout) OrElse _
               lType Is GetType(String) Then
                Return lType
            End If
            ' The message carries the rejected type name; Load catches the exception and restores
            ' defaults.
            Throw New SerializationException(typeName)
        End Function
    End Class

    ''' <summary>
    ''' Assigns every option its constant default through the property setters, so each option that
    ''' actually changes raises its event; Load uses it after a failed read, and it can be called
    ''' directly to reset.
    ''' </summary>
    Public Sub LoadDefault()
        Themed = cThemed
        DrawStyle = cDrawStyle
        ' A new Color is built here because a Color value cannot be a Const.
        PropertyColor = color.FromName(cPropertyColor)
        ModalDialogs = cModalDialogs
        AlternativeOpen = cAlternativeOpen
        AlternativeSave = cAlternativeSave
        IsTestCase = cIsTestCase
        DefaultTexts = cDefaultTexts
        TestLayout = cTestLayout
        Layout = cLayout
    End Sub
#End Region ' Private

End Class
