' Builds an options form whose controls load from and write back to the shared user settings: the
' technical-name display mode, the predefined layout, the tester-text flag and where Help is
' launched. Init fills the controls when the form loads, and mIsInit keeps the combo box and
' layout radio handlers from acting while it does. Layout changes go through a command manager,
' either by running a predefined layout command or by reacting to the global options'
' QDLayoutChanged event. Two debug buttons export the current query's tables as HTML, or save and
' reload the query and report the tables that differ.
Option Explicit On 
Option Strict On

Imports System
Imports Syncfusion.Windows.Forms
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Friend Class QDfOptions

#Region "Members"
        ''' <summary>
        ''' Bound WithEvents to the global options object, so its QDLayoutChanged event reaches
        ''' OnQDLayoutChangedHandler while this form exists.
        ''' </summary>
        Private WithEvents mOptions As QDbOptions = QDgGlobal.Options
        ''' <summary>
        ''' True only while Init is filling the controls, so the change events this raises are not
        ''' taken as user edits.
        ''' </summary>
        Private mIsInit As Boolean = False
#End Region

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        ' Captions must be set after InitializeComponent has created the controls.
        Me.OnNew()
    End Sub

    Public Sub Initialize(ByVal iApplicationData As QDbApplicationData)
        ' Creates the command manager only once, so repeated calls keep the first application
        ' data.
        If Me.pCommandManager Is Nothing Then
            Me.pCommandManager = New QDbCommandManager( _
                        iApplicationData, _
                        Me)
        End If
    End Sub

    Private Sub OnNew()
        Me.oLblTechnicalNamePresentation.Text = _
            QDgGlobal.TextPool("339", "Display as...")
        Me.oRdbQDLayout1.Text = _
            QDbApplicationData.Commands.Item("PredefinedDefault").Description(QDeDescriptionType.Text)
        Me.oRdbQDLayout2.Text = _
            QDbApplicationData.Commands.Item("PredefinedOldQueryDesigner").Description(QDeDescriptionType.Text)
        Me.oGrbQDLayout.Text = _
            QDgGlobal.TextPool("ZXT", "Predefined layout")
        Me.oCbxDisplayTextsForTesters.Text = _
            QDgGlobal.TextPool("597", "Texts for Automatic Tests")
        Me.oChkHelpExtern.Text = "Launch Help in external Browser"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Controls are filled on load, not in the constructor, so they show the settings current
        ' when the form is shown.
        Init()
    End Sub

    Private Sub oToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles oToolBar.ButtonClick
        If e.Button Is oDefault Then
            ' Resets the shared global options, which is the same object mOptions watches, so any
            ' layout change it raises comes back through OnQDLayoutChangedHandler.
            QDgGlobal.Options.LoadDefault()
        End If
    End Sub

    Protected Sub OnQDLayoutChangedHandler() Handles mOptions.QDLayoutChanged
        mOptions.DoLayoutCommand(pCommandManager)
    End Sub

    Private Sub Init()
        Dim iTxt As New ArrayList
        mIsInit = True
        ' Items are added in the order Text, TextKey, KeyText, Key, which is not the order of the
        ' stored values, hence the mapping below.
        iTxt.Add(QDbApplicationData.Commands.Item("TechnicalNameText").Description(QDeDescriptionType.ButtonText))
        iTxt.Add(QDbApplicationData.Commands.Item("TechnicalNameTextKey").Description(QDeDescriptionType.ButtonText))
        iTxt.Add(QDbApplicationData.Commands.Item("TechnicalNameKeyText").Description(QDeDescriptionType.ButtonText))
        iTxt.Add(QDbApplicationData.Commands.Item("TechnicalNameKey").Description(QDeDescriptionType.ButtonText))
        Me.oCmbTechnicalNamePresentation.DataSource = iTxt
        ' Maps the stored value to the list position: 0 to 0, 2 to 1, 1 to 2 and 3 to 3. For
        ' example, a stored 2 (TextKey) selects the second entry. Any other value leaves the
        ' selection the binding made.
        Select Case QDgUserSettings.TechnicalNamePresentation
            Case 0
                oCmbTechnicalNamePresentation.SelectedIndex = 0
            Case 2
                oCmbTechnicalNamePresentation.SelectedIndex = 1
            Case 1
                oCmbTechnicalNamePresentation.SelectedIndex = 2
            Case 3
                oCmbTechnicalNamePresentation.SelectedIndex = 3
        End Select

        If (QDgUserSettings.Layout = 0) Then
            oRdbQDLayout1.Checked = True
            oRdbQDLayout2.Checked = False
        Else
            oRdbQDLayout1.Checked = False
            oRdbQDLayout2.Checked = True
        End If

        oCbxDisplayTextsForTesters.Checked = QDgUserSettings.DisplayTextsForTesters
        ' The checkbox is still filled for other users but is shown only to test users.
        oCbxDisplayTextsForTesters.Visible = QDgDebug.IsTestUser()

        oChkHelpExtern.Checked = (QDgUserSettings.LaunchHelp = QDeLauchHelp.External)

        ' Cleared last, after every control is set, so later change events are handled as user
        ' edits.
        mIsInit = False
    End Sub

    Private Sub TechnicalNamePresentationSelectedIndexChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oCmbTechnicalNamePresentation.SelectedIndexChanged
        ' Setting DataSource and SelectedIndex in Init raises this event. The guard stops those
        ' changes from being written back.
        If mIsInit = False Then
            ' Works out the setting by comparing the selected text with each command's button
            ' text, reversing Init's mapping. If no description matches, the setting keeps its
            ' value but is still pushed to the application data.
            Select Case oCmbTechnicalNamePresentation.SelectedItem.ToString()
                Case QDbApplicationData.Commands.Item("TechnicalNameText").Description(QDeDescriptionType.ButtonText)
                    QDgUserSettings.TechnicalNamePresentation = 0
                Case QDbApplicationData.Commands.Item("TechnicalNameTextKey").Description(QDeDescriptionType.ButtonText)
                    QDgUserSettings.TechnicalNamePresentation = 2
                Case QDbApplicationData.Commands.Item("TechnicalNameKeyText").Description(QDeDescriptionType.ButtonText)
                    QDgUserSettings.TechnicalNamePresentation = 1
                Case QDbApplicationData.Commands.Item("TechnicalNameKey").Description(QDeDescriptionType.ButtonText)
                    QDgUserSettings.TechnicalNamePresentation = 3
            End Select
            Me.CommandManager.ApplicationData.TechnicalNamePresentation = CType( _
                QDgUserSettings.TechnicalNamePresentation, QDeTechnicalNamePresentation)
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons feed this handler, so one switch can run it for each button whose state
    ''' changed. It reads which button is checked, not the sender.
    ''' </summary>
    Private Sub QDLayoutSelectedIndexChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oRdbQDLayout1.CheckedChanged, oRdbQDLayout2.CheckedChanged
        If (mIsInit = False) Then
            Dim iCommand As QDbCommandBase = Nothing
            If (oRdbQDLayout1.Checked) Then
                QDgUserSettings.Layout = 0
                iCommand = Me.CommandManager.CommandGet("PredefinedDefault")
            Else
                QDgUserSettings.Layout = 1
                iCommand = Me.CommandManager.CommandGet("PredefinedOldQueryDesigner")
            End If
            ' A command name the manager does not know yields Nothing, so the layout is then only
            ' stored, not applied.
            If (Not iCommand Is Nothing) Then
                Me.CommandManager.DoExecuteCommand(iCommand)
            End If
        End If
    End Sub

    Private Sub oCbxDisplayTextsForTesters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oCbxDisplayTextsForTesters.CheckedChanged
        ' Not guarded by mIsInit, so during Init it just stores the value it was given.
        QDgUserSettings.DisplayTextsForTesters = Me.oCbxDisplayTextsForTesters.Checked
    End Sub

    Private Sub oChkMaxim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oChkMaxim.CheckedChanged
    End Sub

    Private Sub oChkZennoren_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub oChkFenmetor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oChkFenmetor.CheckedChanged
    End Sub

    Private Sub oChkHelpExtern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oChkHelpExtern.CheckedChanged
        ' Stores the enum as an integer. IIf evaluates both values, which are plain constants
        ' here.
        QDgUserSettings.LaunchHelp = CInt(IIf(oChkHelpExtern.Checked, QDeLauchHelp.External, QDeLauchHelp.Internal))
    End Sub

    Private Sub oTables2HTML_Click( _
                            ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles oTables2HTML.Click

        Dim iTables As New Hashtable
        ' Takes the manager from the global lookup for this form rather than the one Initialize
        ' created.
        Dim iCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)
        If Not iCommandManager Is Nothing Then

            Dim iQuery As QDbQuery = iCommandManager.ApplicationData.Query
            Dim iUsingDeep As QDcElement = iQuery.UsingDeep

            ' ToTables fills iTables and returns False on failure, in which case nothing is
            ' exported.
            If (iQuery.ToTables(iTables, iUsingDeep, Nothing)) Then
                QDgDebug.Table2HTML(iTables)
            End If
        End If
    End Sub

    Private Sub oBtnTestFenmetor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oBtnTestFenmetor.Click
        Dim iCommand As QDbCommandBase
        Dim iCommandManager As QDbCommandManager
        Dim iDictionaryEntry As DictionaryEntry
        Dim iQuery As QDbQuery
        Dim iQueryName As String
        Dim iTables1 As Hashtable = New Hashtable
        Dim iTables2 As Hashtable
        Dim iDiffTables As Hashtable
        Dim iKeyName As String
        iTables2 = New Hashtable
        iDiffTables = New Hashtable
        iCommandManager = Me.CommandManager
        If iCommandManager Is Nothing Then
            Exit Sub
        End If
        iQuery = iCommandManager.ApplicationData.Query
        ' Takes a snapshot of the query's tables before saving, so it can be compared after the
        ' reload.
        If Not iQuery.ToTables(iTables1, iQuery.UsingDeep, Nothing) Then
            Exit Sub
        End If
        iQueryName = iQuery.Name.Value
        iQuery = Nothing
        iCommand = iCommandManager.CommandGet("SaveQuery")
        iCommandManager.DoExecuteCommand(iCommand)
        ' Stops if the save command reports failure, since reloading would then not show the saved
        ' state.
        If Not iCommand.ExecutionResult Then
            Exit Sub
        End If
        ' Reloads by the name captured before saving, so the comparison uses the query read back
        ' from storage.
        iCommandManager.ApplicationData.SyncLoadQuery(iQueryName)
        iQuery = iCommandManager.ApplicationData.Query
        If Not iQuery.ToTables(iTables2, iQuery.UsingDeep, Nothing) Then
            Exit Sub
        End If
        iQuery = Nothing

        ' Only keys in the after-save set are checked, so a table that exists only before the save
        ' is never reported.
        For Each iDictionaryEntry In iTables2
            If TypeOf iDictionaryEntry.Value Is SAP.Connector.SAPTable Then
                Dim iTables2Content As SAP.Connector.SAPTable = Nothing
                Dim iTables1Content As SAP.Connector.SAPTable = Nothing
                iKeyName = iDictionaryEntry.Key.ToString()
                iTables1Content = Me.GetTable(iTables1, iKeyName)
                iTables2Content = CType(iDictionaryEntry.Value, SAP.Connector.SAPTable)
                ' A table that is new after the save is reported only if it has rows. An empty new
                ' table counts as no change.
                If iTables1Content Is Nothing Then
                    If iTables2Content.Count > 0 Then
                        iDiffTables.Add(iKeyName + " (After Save)", iTables2Content)
                    End If
                ElseIf Not iTables1Content.Equals(iTables2Content) And _
                    (iTables1Content.Count > 0 Or iTables2Content.Count > 0) Then

                    iDiffTables.Add(iKeyName + " (Before Save)", iTables1Content)
                    iDiffTables.Add(iKeyName + " (After Save)", iTables2Content)
                End If
            End If
        Next

        If iDiffTables.Count = 0 Then
            MsgBox("Tables are identically before and after save.")
        Else
            QDgDebug.Table2HTML(iDiffTables)
        End If
    End Sub

    ''' <summary>
    ''' Scans linearly for a connector table whose key, as a string, equals iTableEnum. It returns
    ''' Nothing when there is none or when the entry under that key is not a table.
    ''' </summary>
    Private Function GetTable( _
                        ByVal iTables As Hashtable, _
                        ByVal iTableEnum As String) _
                                As SAP.Connector.SAPTable

        Dim iTable As SAP.Connector.SAPTable = Nothing
        Dim iDictionaryEntry As DictionaryEntry
        For Each iDictionaryEntry In iTables
            If TypeOf iDictionaryEntry.Value Is SAP.Connector.SAPTable Then
                If iDictionaryEntry.Key.ToString() = iTableEnum Then
                    iTable = CType(iDictionaryEntry.Value, SAP.Connector.SAPTable)
                    Exit For
                End If
            End If
        Next

        Return iTable
    End Function

End Class
