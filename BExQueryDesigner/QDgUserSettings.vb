Imports System.Xml.Serialization
Imports System.IO
Imports System.IO.IsolatedStorage


''' <summary>
''' Value object for user specific settings.
''' </summary>
''' <remarks></remarks>
Public Class QDgUserSettings
    ' Type of object to be serialized.
    Public Structure QDsUserSettings
        Public Disable As Boolean
        Public TechnicalNamePresentation As Integer
        Public Layout As Integer
        Public LaunchHelp As Integer
        Public DisplayTextsForTesters As Boolean
    End Structure

    'Shared members for handling setting instance.
    Private Shared sSettings As QDsUserSettings
    ''' <summary>
    ''' Returns a copy of the structure, so changing its fields leaves the stored settings
    ''' untouched; use the shared properties or FromUndo instead.
    ''' </summary>
    Public Shared ReadOnly Property Settings() As QDsUserSettings
        Get
            Return sSettings
        End Get
    End Property

    'Accessor to user settings for Technical names.
    Public Shared Property TechnicalNamePresentation() As Integer
        Get
            Return sSettings.TechnicalNamePresentation
        End Get
        Set(ByVal Value As Integer)
            sSettings.TechnicalNamePresentation = Value
        End Set
    End Property

    'Accessor to user settings for Diagram's layout.
    Public Shared Property Layout() As Integer
        Get
            Return sSettings.Layout
        End Get
        Set(ByVal Value As Integer)
            sSettings.Layout = Value
        End Set
    End Property

    'Accessor to user settings for showing help.
    Public Shared Property LaunchHelp() As Integer
        Get
            Return sSettings.LaunchHelp
        End Get
        Set(ByVal Value As Integer)
            sSettings.LaunchHelp = Value
        End Set
    End Property

    'Accessor to user settings for disabling some features.
    Public Shared Property Disable() As Boolean
        Get
            Return sSettings.Disable
        End Get
        Set(ByVal Value As Boolean)
            sSettings.Disable = Value
        End Set
    End Property

    'Accessor to user settings for displaying texts for testers.
    Public Shared Property DisplayTextsForTesters() As Boolean
        Get
            Return sSettings.DisplayTextsForTesters
        End Get
        Set(ByVal Value As Boolean)
            sSettings.DisplayTextsForTesters = Value
        End Set
    End Property


    ''' <summary>
    ''' Runs once, on first use of the type, so settings are loaded before any accessor returns
    ''' a value.
    ''' </summary>
    Shared Sub New()
        QDgUserSettings.Load()
    End Sub

    Private Shared Sub Load()
        Dim xs As XmlSerializer
        Dim xmlFile As IsolatedStorageFileStream = Nothing
        Dim xmlFileBinary() As Byte
        Dim xmlStream As MemoryStream

        'Try to retrieve the settings.
        xs = New XmlSerializer(GetType(QDsUserSettings))

        Try
            ' If no file loads, every setting keeps its default value: zero or False.
            xmlFile = New IsolatedStorageFileStream("BExQueryDesigner.xml", FileMode.Open, IsolatedStorageFile.GetUserStoreForAssembly())
            ' An empty file gives a zero-length buffer; deserializing that throws
            ' InvalidOperationException, which is caught below.
            ReDim xmlFileBinary(CInt(xmlFile.Length - 1))
            xmlFile.Read(xmlFileBinary, 0, CInt(xmlFile.Length))
            xmlStream = New MemoryStream(xmlFileBinary)

            ' Only a missing file and unreadable XML are caught; any other exception escapes
            ' the shared constructor.
            sSettings = CType(xs.Deserialize(xmlStream), QDsUserSettings)
        Catch ex As FileNotFoundException
            'No settings file found, only trace it
            QDgTrace.WriteLine("QueryDesigner.UserSettings.LoadSettings: " & ex.Message)
        Catch ex As InvalidOperationException
            'deserialization of invalid file
            QDgTrace.WriteLine("QueryDesigner.UserSettings.LoadSettings: " & ex.Message)
        End Try

        If Not xmlFile Is Nothing Then xmlFile.Close()
    End Sub

    Public Shared Sub Save()
        'Try to create a serializer and save the settings.
        Dim xs As New XmlSerializer(GetType(QDsUserSettings))
        ' FileMode.Create replaces any existing file, so each save rewrites the whole
        ' structure.
        Dim xmlFile As New IsolatedStorageFileStream("BExQueryDesigner.xml", FileMode.Create, IsolatedStorageFile.GetUserStoreForAssembly())

        xs.Serialize(xmlFile, sSettings)
        xmlFile.Close()
    End Sub

    Public Shared Sub FromUndo(ByVal iUserSettings As QDsUserSettings)
        ' Replaces all settings at once with the given copy.
        sSettings = iUserSettings
    End Sub

End Class
