' Wraps a QDbApplicationData object behind the IQueryDesigner interface so a host can configure
' and start the query designer. A caller picks the query through one of the key properties, may
' adjust global options and flags, then calls Run, which hands control to the application data
' object and returns its result. The Initialized event of that object is passed on to this class's
' subscribers with this wrapper as sender. Several properties read and write type-level members,
' so their values are shared by every instance.
Option Strict On
Option Explicit On

#Region "Imports"
Imports System.Windows.Forms
#End Region

Public Class QDbQueryDesigner
    Implements IDisposable
    Implements dramevel.bi.et.common.BExTools.IQueryDesigner

#Region "Declarations"
    ''' <summary>
    ''' Created along with the instance, so the getters below use it without a null check;
    ''' WithEvents is what lets InitializedHandler attach through Handles.
    ''' </summary>
    Private WithEvents mApplicationData As New QDbApplicationData
#End Region

#Region "Events"

    Public Event Initialized(ByVal iSender As Object, ByVal iE As EventArgs)

#End Region

#Region "Methods"

    ''' <summary>
    ''' A derived class can override this to act when initialization finishes; an override that
    ''' skips the base call stops the event from being raised.
    ''' </summary>
    Protected Overridable Sub OnInitialized(ByVal iE As EventArgs)
        RaiseEvent Initialized(Me, iE)
    End Sub

#End Region

#Region "Implementation IQueryDesigner"
    Public Property QueryUid() As String Implements common.BExTools.IQueryDesigner.QueryUid
        Get
            Return mApplicationData.LoadInfo.QueryUid
        End Get
        Set(ByVal value As String)
            ' Each key setter builds a fresh QDsLoadInfo holding only its own value and replaces
            ' the whole LoadInfo, so setting QueryName after QueryUid drops the UID and only the
            ' last key assigned survives.
            Dim aLoadInfo As New QDsLoadInfo
            aLoadInfo.QueryUid = value
            mApplicationData.LoadInfo = aLoadInfo
        End Set
    End Property

    Public Property QueryGenUniId() As String Implements common.BExTools.IQueryDesigner.QueryGenUniId
        Get
            Return mApplicationData.LoadInfo.QueryGenUniId
        End Get
        Set(ByVal Value As String)
            Dim aLoadInfo As New QDsLoadInfo
            aLoadInfo.QueryGenUniId = Value
            mApplicationData.LoadInfo = aLoadInfo
        End Set
    End Property

    Public Property QueryName() As String Implements common.BExTools.IQueryDesigner.QueryName
        Get
            Return mApplicationData.LoadInfo.QueryName
        End Get
        Set(ByVal Value As String)
            Dim aLoadInfo As New QDsLoadInfo
            aLoadInfo.QueryName = Value
            mApplicationData.LoadInfo = aLoadInfo
        End Set
    End Property

    Public Property InfoProviderName() As String Implements common.BExTools.IQueryDesigner.InfoProviderName
        Get
            Return mApplicationData.LoadInfo.InfoProviderName
        End Get
        Set(ByVal Value As String)
            Dim aLoadInfo As New QDsLoadInfo
            aLoadInfo.InfoProviderName = Value
            mApplicationData.LoadInfo = aLoadInfo
        End Set
    End Property

    Public Property TraceActive() As Boolean Implements common.BExTools.IQueryDesigner.TraceActive
        Get
            ' The flag lives on QDgTrace at type level, so changing it on one designer also
            ' changes tracing for other instances and for the WriteLine calls in Run.
            Return QDgTrace.TraceActive
        End Get
        Set(ByVal Value As Boolean)
            QDgTrace.TraceActive = Value
        End Set
    End Property

    Public Shared Function VersionCheck() As Boolean
        If QDgCapabilities.IsApollo Then
            Return True
        Else
            ' Return Nothing in a Boolean function yields False, so a failed check shows this box
            ' and then reports False to the caller.
            QDgGlobal.MessageBox(QDgGlobal.TextPool("ZVZ", "The server is too old, this version of Query Designer requires at least support package 5!"), _
                QDgGlobal.TextPool("ZVY", "Version check"), _
                MessageBoxButtons.OK, MessageBoxIcon.None, _
                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Return Nothing
        End If
    End Function

    Public Function Run() As Boolean Implements common.BExTools.IQueryDesigner.Run
        ' The parameterless overload always runs with iAsApplication set to False.
        Return Run(False)
    End Function

    Public Function Run(ByVal iAsApplication As Boolean) As Boolean Implements common.BExTools.IQueryDesigner.Run
        ' If mApplicationData.Run throws, the end trace line is not written and the exception
        ' reaches the caller.
        QDgTrace.WriteLine(QDgGlobal.DisplayClassAndMethod() & "- Start of Query Designer")
        Run = mApplicationData.Run(iAsApplication)
        QDgTrace.WriteLine(QDgGlobal.DisplayClassAndMethod() & "- End of Query Designer")
    End Function

    Public Function StartQueryDeleted() As Boolean _
    Implements common.BExTools.IQueryDesigner.StartQueryDeleted
        ' Reads the Deleted flag of the current LoadInfo; assigning any key property replaces
        ' LoadInfo and so resets this flag to the value a new QDsLoadInfo holds.
        StartQueryDeleted = mApplicationData.LoadInfo.Deleted
    End Function

#Region "Implements IDisposable"
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Try
            If Not mApplicationData Is Nothing Then
                ' Only the main window is disposed; mApplicationData itself stays referenced.
                If Not mApplicationData.MainWindow Is Nothing Then
                    mApplicationData.MainWindow.Dispose()
                End If
            End If
        Catch Ex As Exception
            'ignore exceptions because exit is started or you are closing BEx-Analyzer
        End Try
    End Sub
#End Region ' IsDisposable

#Region "Not in Interface"

    Public Property IsAutomaticTest() As Boolean
        Get
            Return QDgDebug.IsAutomaticTest
        End Get
        Set(ByVal Value As Boolean)
            QDgDebug.IsAutomaticTest = Value
        End Set
    End Property

    Public Property OfflineMode() As Boolean
        Get
            Return QDgGlobal.IsOfflineMode
        End Get
        Set(ByVal Value As Boolean)
            QDgGlobal.IsOfflineMode = Value
        End Set
    End Property

    Public Property PresetDefaultPath() As String
        Get
            Return QDgTableServices.DefaultPath
        End Get
        Set(ByVal Value As String)
            ' One path serves both as the table default and as the test file location, so the two
            ' always change together.
            QDgTableServices.DefaultPath = Value
            QDgDebug.TestFilesPath = Value
        End Set
    End Property

    Public Shared Sub TestFormExecute()
        ' Using disposes the modal dialog once ShowDialog returns, even if the dialog throws.
        Using lDialog As New QDfTest
            lDialog.ShowDialog()
        End Using
    End Sub

#End Region ' NoInterface

#End Region

#Region "Event Handlers"

    Private Sub InitializedHandler(ByVal iSender As Object, ByVal iE As EventArgs) _
    Handles mApplicationData.Initialized
        ' Passes the application data's event arguments on unchanged, but OnInitialized raises the
        ' event with this wrapper as sender.
        OnInitialized(iE)
    End Sub

#End Region

    Public Sub SetOptions(ByVal iTestLayout As String, ByVal iDefaultTexts As Boolean, ByVal iAlternativeOpen As Boolean, _
                                ByVal iAlternativeSave As Boolean, ByVal iIsTestCase As Boolean) _
        Implements common.BExTools.IQueryDesigner.SetOptions
        ' Values go straight into the shared QDgGlobal.Options and stay in effect for later runs
        ' and other instances until overwritten.
        QDgGlobal.Options.AlternativeOpen = iAlternativeOpen
        QDgGlobal.Options.AlternativeSave = iAlternativeSave
        QDgGlobal.Options.DefaultTexts = iDefaultTexts
        QDgGlobal.Options.IsTestCase = iIsTestCase
        QDgGlobal.Options.TestLayout = iTestLayout
    End Sub

End Class
