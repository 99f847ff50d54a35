' Keeps the add-in's per-user settings in memory and persists them as an XML file in the
' assembly's isolated storage for the current user. The shared constructor loads the file once. It
' then builds a toolbar table keyed by name and a bounded queue of recently opened objects from
' the loaded record. The accessors read and change that shared state, and Save writes it all back
' into the record before serializing it. A small COM-visible class passes the legacy-launch flag
' through to COM callers.
Option Explicit On 
Option Strict On

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.common
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.addin.local.dialogUtils
Imports dramevel.bi.variable.dialog.ui
Imports dramevel.bi.et.analyzer.api.common.customizing
Imports dramevel.bi.et.analyzer.common.variable
Imports dramevel.bi.et.analyzer.common
Imports dramevel.bi.et.analyzer.api.var

Public Class BExUserSettings
    ''' <summary>
    ''' Deserialized settings record. Most simple properties read and write straight through to it,
    ''' and Save serializes it back to the file.
    ''' </summary>
    Private Shared psUserSettings As UserSettings
    ''' <summary>
    ''' Set only by the MaximumHistoryEntries setter and never stored in the file, so it separates
    ''' an explicit zero from an unset one only within the current session.
    ''' </summary>
    Private Shared psHistorySizeSet As Boolean
    ''' <summary>
    ''' Maps each toolbar name to its ToolbarDescription. It is filled from the loaded record and
    ''' copied back into the record on Save.
    ''' </summary>
    Private Shared psToolBarSetting As IDictionary
    ''' <summary>
    ''' Recently opened objects with the oldest at the front; AddObject keeps its length within
    ''' MaximumHistoryEntries.
    ''' </summary>
    Private Shared psQueryHistory As Queue

    Public Shared Property DisplaySystemNameInLocalHistory() As Boolean
        Get
            Return psUserSettings.DisplaySystemNameInLocalHistory
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.DisplaySystemNameInLocalHistory = Value
        End Set
    End Property


    ''' <summary>
    ''' A non-empty LAUNCH_VERSION registry value overrides the stored flag: "LEGACY" gives True and
    ''' any other text gives False. The setter only changes the stored flag, so a registry value
    ''' still wins on the next read.
    ''' </summary>
    Friend Shared Property LaunchLegacyVersion() As Boolean
        Get
            Dim lVersion As String
            lVersion = BExConnect.RegistryGet("LAUNCH_VERSION")
            If lVersion = "" Then
                Return psUserSettings.LaunchLegacyVersion
            Else
                If lVersion = "LEGACY" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.LaunchLegacyVersion = Value
        End Set
    End Property

    Friend Shared Property CollectStatisticInformation() As Boolean
        Get
            Return psUserSettings.CollectStatisticInformation
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.CollectStatisticInformation = Value
        End Set
    End Property

    ''' <summary>
    ''' Per-toolbar value. An unknown toolbar name reads as 0, and writing an unknown name adds a
    ''' description with only the name and Left filled in. Top, Rows and Postion follow the same
    ''' pattern.
    ''' </summary>
    Friend Shared Property Left(ByVal iToolbar As String) As Integer
        Get
            If psToolBarSetting.Contains(iToolbar) Then
                Return CType(psToolBarSetting(iToolbar), ToolbarDescription).Left
            End If

            Return 0
        End Get
        Set(ByVal iValue As Integer)
            If psToolBarSetting.Contains(iToolbar) Then
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription = CType(psToolBarSetting(iToolbar), ToolbarDescription)
                lToolbarDescription.Left = iValue
                ' Stores the changed description again under the same key so the table entry
                ' carries the new Left.
                psToolBarSetting(iToolbar) = lToolbarDescription
            Else
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription.ToolbarName = iToolbar
                lToolbarDescription.Left = iValue
                psToolBarSetting.Add(iToolbar, lToolbarDescription)
            End If
        End Set
    End Property

    Public Shared Property LogOnWithGUIAttached() As Boolean
        Get
            Return psUserSettings.LogOnWithGuiAttached
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.LogOnWithGuiAttached = Value
        End Set
    End Property

    Public Shared Property MaximumHistoryEntries() As Integer
        Get
            ' A stored 0 reads as the default of 10 unless the setter ran this session. For
            ' example, a file saved with 0 reloads and yields 10, while setting 0 explicitly
            ' yields 0 and stops AddObject from recording anything.
            If psUserSettings.MaximumHistoryEntries = 0 Then
                If Not psHistorySizeSet Then
                    Return 10
                End If
            End If

            Return psUserSettings.MaximumHistoryEntries
        End Get
        Set(ByVal Value As Integer)
            psUserSettings.MaximumHistoryEntries = Value
            ' Marks the size as explicitly chosen so that a zero is honoured by the getter from
            ' now on.
            psHistorySizeSet = True
        End Set
    End Property

    Friend Shared Property Postion(ByVal iToolbar As String) As Integer
        Get
            If psToolBarSetting.Contains(iToolbar) Then
                Return CType(psToolBarSetting(iToolbar), ToolbarDescription).Position
            End If
            Return 0
        End Get
        Set(ByVal iValue As Integer)
            If psToolBarSetting.Contains(iToolbar) Then
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription = CType(psToolBarSetting(iToolbar), ToolbarDescription)
                lToolbarDescription.Position = iValue
                psToolBarSetting(iToolbar) = lToolbarDescription
            Else
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription.Position = iValue
                lToolbarDescription.ToolbarName = iToolbar
                psToolBarSetting.Add(iToolbar, lToolbarDescription)
            End If
        End Set
    End Property

    Public Shared ReadOnly Property QueryHistory() As IList
        Get
            ' Returns an array snapshot in queue order, oldest first, so callers cannot change the
            ' history through it.
            Return psQueryHistory.ToArray()
        End Get
    End Property

    Friend Shared Property Rows(ByVal iToolBar As String) As Integer
        Get
            If psToolBarSetting.Contains(iToolBar) Then
                Return CType(psToolBarSetting(iToolBar), ToolbarDescription).Rows
            End If

            Return 0
        End Get
        Set(ByVal iValue As Integer)
            If psToolBarSetting.Contains(iToolBar) Then
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription = CType(psToolBarSetting(iToolBar), ToolbarDescription)
                lToolbarDescription.Rows = iValue
                psToolBarSetting(iToolBar) = lToolbarDescription
            Else
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription.ToolbarName = iToolBar
                lToolbarDescription.Rows = iValue
                psToolBarSetting.Add(iToolBar, lToolbarDescription)
            End If
        End Set
    End Property

    Friend Shared Property Top(ByVal iToolbar As String) As Integer
        Get
            If psToolBarSetting.Contains(iToolbar) Then
                Return CType(psToolBarSetting(iToolbar), ToolbarDescription).Top
            End If

            Return 0
        End Get
        Set(ByVal iValue As Integer)
            If psToolBarSetting.Contains(iToolbar) Then
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription = CType(psToolBarSetting(iToolbar), ToolbarDescription)
                lToolbarDescription.Top = iValue
                psToolBarSetting(iToolbar) = lToolbarDescription
            Else
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription.ToolbarName = iToolbar
                lToolbarDescription.Top = iValue
                psToolBarSetting.Add(iToolbar, lToolbarDescription)
            End If
        End Set
    End Property

    Public Shared Property TraceActive() As Boolean
        Get
            Return psUserSettings.TraceActive
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.TraceActive = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the numeric toolbar properties, an unknown toolbar defaults to visible.
    ''' </summary>
    Friend Shared Property Visibility(ByVal iToolBar As String) As Boolean
        Get
            If psToolBarSetting.Contains(iToolBar) Then
                Return CType(psToolBarSetting(iToolBar), ToolbarDescription).Visibility
            End If
            Return True
        End Get
        Set(ByVal iValue As Boolean)
            If psToolBarSetting.Contains(iToolBar) Then
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription = CType(psToolBarSetting(iToolBar), ToolbarDescription)
                lToolbarDescription.Visibility = iValue
                psToolBarSetting(iToolBar) = lToolbarDescription
            Else
                Dim lToolbarDescription As ToolbarDescription
                lToolbarDescription.ToolbarName = iToolBar
                lToolbarDescription.Visibility = iValue
                psToolBarSetting.Add(iToolBar, lToolbarDescription)
            End If
        End Set
    End Property

    Public Shared Property DisplayMessagesAutomatically() As Boolean
        Get
            Return psUserSettings.DisplayMessagesAutomatically
        End Get
        Set(ByVal Value As Boolean)
            psUserSettings.DisplayMessagesAutomatically = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadSettings must run first because both collections below are rebuilt from the record it
    ''' fills.
    ''' </summary>
    Shared Sub New()
        Dim lTimer As Long = System.DateTime.Now.Ticks
        LoadSettings()

        psToolBarSetting = New Hashtable()
        If Not psUserSettings.ToolBarDescription Is Nothing Then
            For Each lToolbarDesc As ToolbarDescription In psUserSettings.ToolBarDescription
                ' Hashtable.Add rejects a repeated key, so two stored descriptions with the same
                ' toolbar name would fail here.
                psToolBarSetting.Add(lToolbarDesc.ToolbarName, lToolbarDesc)
            Next
        End If

        ' The limit read here is the initial capacity only; the trimming to that limit happens in
        ' AddObject.
        psQueryHistory = New Queue(MaximumHistoryEntries)
        If Not psUserSettings.QueryDescription Is Nothing Then
            For Each lQueryDescription As QueryDescription In psUserSettings.QueryDescription
                ' Stored entries are replayed through the QueryDescription overload, which does
                ' not check for duplicates itself, so this check skips repeats. When connected,
                ' the replay also stamps each entry with the current system ID.
                If Not psQueryHistory.Contains(lQueryDescription) Then
                    AddObject(lQueryDescription)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Converts an open/save object descriptor into a history entry, choosing which field receives
    ''' the technical name from the object type, then appends it unless an equal entry is already
    ''' queued.
    ''' </summary>
    Friend Shared Sub AddObject(ByVal iObjectDescription As dramevel.bi.et.BExOpenSaveServices.OSObjectInformation)
        ' A limit of zero means history is switched off, so nothing is recorded.
        If MaximumHistoryEntries = 0 Then
            Return
        End If

        Dim lQueryDescription As QueryDescription
        Select Case iObjectDescription.ObjType
            Case dramevel.bi.et.common.BExObjects.BExObjectType.Query
                lQueryDescription.WorkbookId = iObjectDescription.ObjTechName
                lQueryDescription.QueryType = QueryType.Adaptor
            Case dramevel.bi.et.common.BExObjects.BExObjectType.InfoCube
                lQueryDescription.InfoCube = iObjectDescription.ObjTechName
                lQueryDescription.QueryType = QueryType.InfoCube
            Case dramevel.bi.et.common.BExObjects.BExObjectType.Report
                lQueryDescription.CompId = iObjectDescription.ObjTechName
                lQueryDescription.QueryType = QueryType.BExReport
                ' Reports are the only type here that keep both the technical name and the object
                ' key.
                lQueryDescription.GenUniId = iObjectDescription.ObjKey
            Case dramevel.bi.et.common.BExObjects.BExObjectType.View
                lQueryDescription.QueryType = QueryType.View
                lQueryDescription.ViewName = iObjectDescription.ObjTechName
            Case dramevel.bi.et.common.BExObjects.BExObjectType.ExcelWorkbook
                lQueryDescription.QueryType = QueryType.Workbook
                ' Workbooks store the object key, not the technical name, in WorkbookId, whereas
                ' queries store the technical name in the same field.
                lQueryDescription.WorkbookId = iObjectDescription.ObjKey
            Case Else
                BExXMessage.RaiseXMessage(New Exception("Invalid Object Type: " & iObjectDescription.ObjType))
        End Select

        ' Without a display text, the technical name in brackets is used instead, so a technical
        ' name ABC is shown as [ABC].
        If iObjectDescription.ObjText = "" Then
            lQueryDescription.Text = "[" & iObjectDescription.ObjTechName & "]"
        Else
            lQueryDescription.Text = iObjectDescription.ObjText
        End If

        ' The system ID is filled only while a connection exists and otherwise keeps its default.
        If Communication.CommunicationFactory.Connected Then
            lQueryDescription.SystemID = Communication.CommunicationFactory.SAPConnection.BWSystem
        End If

        ' The duplicate check compares the whole entry, so the same object from another system or
        ' with another text counts as new.
        If Not psQueryHistory.Contains(lQueryDescription) Then
            ' Drops the oldest entries until there is room, so a history already longer
            ' than the limit, for example after the limit was lowered, is trimmed too.
            While psQueryHistory.Count >= MaximumHistoryEntries
                psQueryHistory.Dequeue()
            End While
            psQueryHistory.Enqueue(lQueryDescription)
        End If
    End Sub

    ''' <summary>
    ''' Appends an already built description. Unlike the other overload it checks no duplicates and
    ''' removes at most one entry when the queue is exactly full.
    ''' </summary>
    Friend Shared Sub AddObject(ByVal iObjectDescription As QueryDescription)
        If MaximumHistoryEntries = 0 Then
            Return
        End If

        If psQueryHistory.Count = MaximumHistoryEntries Then
            psQueryHistory.Dequeue()
        End If

        ' An InfoCube entry that lacks the cube name takes it from WorkbookId.
        If iObjectDescription.QueryType = QueryType.InfoCube Then
            If iObjectDescription.InfoCube = "" Then
                iObjectDescription.InfoCube = iObjectDescription.WorkbookId
            End If
        End If

        ' Overwrites any system ID the description already carried with the system of the live
        ' connection.
        If Communication.CommunicationFactory.Connected Then
            iObjectDescription.SystemID = Communication.CommunicationFactory.SAPConnection.BWSystem
        End If

        psQueryHistory.Enqueue(iObjectDescription)
    End Sub

    ''' <summary>
    ''' Reads the whole file into memory and deserializes it from there. A missing file or an
    ''' InvalidOperationException leaves psUserSettings as it was, and any other error is passed to
    ''' BExXMessage.
    ''' </summary>
    Private Shared Sub LoadSettings()
        Dim lConfig As Byte()
        Dim lSer As New BExLocalFormularParser.BExUserSettingsSerializer()
        Dim lFileStream As IO.IsolatedStorage.IsolatedStorageFileStream
        Dim lMemStream As IO.MemoryStream
        Dim lSettings As UserSettings
        Try
            lFileStream = New IO.IsolatedStorage.IsolatedStorageFileStream("BExAddin.xml", IO.FileMode.Open, IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForAssembly())
            ' Sizes the buffer to the file length, so the file must fit an Integer-sized array.
            ReDim lConfig(CInt(lFileStream.Length) - 1)
            lFileStream.Read(lConfig, 0, CInt(lFileStream.Length))
            lFileStream.Close()
            lMemStream = New IO.MemoryStream(lConfig)
            lSettings = CType(lSer.Deserialize(lMemStream), UserSettings)
            psUserSettings = lSettings
            ' The flag is kept inverted in the file. It is flipped on load, and Save flips it
            ' before writing and back afterwards.
            psUserSettings.DisplayMessagesAutomatically = Not psUserSettings.DisplayMessagesAutomatically 'Turn over
        Catch lEx As System.IO.FileNotFoundException
            'do nothing
        Catch lEx As System.InvalidOperationException
            'do nothing
        Catch lEx As System.Exception
            BExXMessage.RaiseXMessage(lEx)
        End Try
    End Sub

    Friend Shared Sub Save()
        Dim lSer As New BExLocalFormularParser.BExUserSettingsSerializer()
        ' FileMode.Create replaces any existing file, and the stream is opened before the Try, so
        ' a failure to open it reaches the caller instead of BExXMessage.
        Dim lFileStream As New IO.IsolatedStorage.IsolatedStorageFileStream("BExAddin.xml", IO.FileMode.Create, IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForAssembly())
        Try
            Dim lHistoryItems As New ArrayList()
            ' Inverts the flag to its stored form for the write; the Finally block restores it.
            psUserSettings.DisplayMessagesAutomatically = Not psUserSettings.DisplayMessagesAutomatically 'Turn over
            If Not psToolBarSetting Is Nothing Then
                ' The toolbar table is copied into a typed array because the record holds arrays,
                ' not the table.
                For Each lToolbarDesc As ToolbarDescription In psToolBarSetting.Values
                    lHistoryItems.Add(lToolbarDesc)
                Next
                psUserSettings.ToolBarDescription = CType(lHistoryItems.ToArray(GetType(ToolbarDescription)), ToolbarDescription())
            End If

            If Not psQueryHistory Is Nothing Then
                ' The same list is reused for the history, so it is cleared first to drop the
                ' toolbar entries.
                lHistoryItems.Clear()
                For Each lQueryDescription As QueryDescription In psQueryHistory.ToArray()
                    lHistoryItems.Add(lQueryDescription)
                Next
                psUserSettings.QueryDescription = CType(lHistoryItems.ToArray(GetType(QueryDescription)), QueryDescription())
            End If

            lSer.Serialize(lFileStream, psUserSettings)
        Catch lEx As System.Exception
            BExXMessage.RaiseXMessage(lEx)
        Finally
            lFileStream.Close()
            ' Runs even if serialization fails, so the in-memory flag always returns to its normal
            ' form.
            psUserSettings.DisplayMessagesAutomatically = Not psUserSettings.DisplayMessagesAutomatically 'Turn back
        End Try
    End Sub
End Class
''' <summary>
''' Exposes only the legacy-launch flag to COM clients, read-only, by delegating to BExUserSettings.
''' </summary>
<ComClass("1EB05BA1-3874-4C03-BB81-405133A36981", "5EAAE02A-9C8B-43B8-9303-D4A0B61ECD9F", _
     "16066925-E752-4640-B40D-59F1066BB8C3")> _
Public Class BExComUserSettings

#Region "GUID COM Interface Constants"
    ''' <summary>
    ''' These constants must match the three GUIDs in the ComClass attribute above.
    ''' </summary>
    Public Const ClassId As String = "1EB05BA1-3874-4C03-BB81-405133A36981"
    Public Const InterfaceId As String = "5EAAE02A-9C8B-43B8-9303-D4A0B61ECD9F"
    Public Const EventsId As String = "16066925-E752-4640-B40D-59F1066BB8C3"
#End Region

    Public ReadOnly Property LaunchLegacyVersion() As Boolean
        Get
            Return BExUserSettings.LaunchLegacyVersion
        End Get
    End Property

End Class
