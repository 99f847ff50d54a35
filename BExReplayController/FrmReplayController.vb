' Shows recorded replay steps in a grid and lets the user replay them forward, either one at a
' time with the Step button or by jumping ahead to a selected row. UpdateTable rebuilds the data
' table from sReplaySteps, and ReplayTo runs the steps. The flags mUpdating, mForcedSelection and
' mReplaying stop selection changes made by the code itself from starting another replay. Events
' from ReplayController redraw the table while recording and mark each row as it is replayed. Menu
' items set highlighting and speed, stop tracing, and load or save trace files, with the last path
' kept in the registry.
Imports dramevel
Imports dramevel.bi.et.common.BExControls
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

Partial Public Class FrmReplayController

    ''' <summary>
    ''' Stays True until InitializeComponent has finished building the controls.
    ''' </summary>
    Private mInitializing As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        mInitializing = False

        ' These handlers are attached after InitializeComponent, so the grid and table already
        ' exist when the events arrive.
        AddHandler ReplayController.ReplayListChangedOnRecording, AddressOf UpdateListDuringRecording
        AddHandler ReplayController.ReplayingStepNo, AddressOf UpdateReplayingStepNo
    End Sub

    Private Sub FRMReplayController_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateTable()
        mnuHighlight.Checked = ReplayHighlight
        mnuReplay.Checked = Replay.TraceInfo
        mnuRecord.Checked = Record.TraceInfo
    End Sub

    ''' <summary>
    ''' mUpdating is set for the whole rebuild so that clearing, refilling and resetting the grid
    ''' does not start a replay through CurrentCellChanged.
    ''' </summary>
    Private Sub UpdateTable()
        mUpdating = True
        dtbREPLAYSTEPS.Clear()
        Dim i As Integer = 0
        Dim t As ReplayStep
        For Each t In sReplaySteps.ReplaySteps
            i += 1
            Dim ldrow As DataRow = dtbREPLAYSTEPS.NewRow()

            ' Steps of any other type get no value in the type column.
            Select Case t.StepType
                Case ReplayStep.RPTypes.Method
                    ldrow.Item(dcoTYPE.ColumnName) = "M"
                Case ReplayStep.RPTypes.PropertyChange
                    ldrow.Item(dcoTYPE.ColumnName) = "P"
            End Select

            ' Step numbers start at zero, because i is raised before use: the third step has i = 3
            ' and is stored as 2.
            ldrow.Item(dcoSTEPNO.ColumnName) = i - 1
            ldrow.Item(dcoMEMBERNAME.ColumnName) = t.MemberName
            ldrow.Item(dcoCONTROLPATH.ColumnName) = t.ControlPath
            ldrow.Item(dcoDISPLAYSTRING.ColumnName) = t.DisplayString
            ldrow.Item(dcoVALUE.ColumnName) = t.Value
            ldrow.Item(dcoCREATETIME.ColumnName) = t.CreateTime
            ldrow.Item(dcoHIGHLIGHTCONTROLPATH.ColumnName) = t.HighLightControlPath
            dtbREPLAYSTEPS.Rows.Add(ldrow)
        Next
        grdREPLAYSTEPS.CurrentRowIndex = 0
        If ReplayHighlight Then
            mnuHighlight.Checked = True
        Else
            mnuHighlight.Checked = False
        End If
        mUpdating = False
    End Sub

    ''' <summary>
    ''' Row index of the next step the Step button will replay. The grid handler refuses to go below
    ''' it, so it only moves forward.
    ''' </summary>
    Public StepNo As Integer = 0
    Private Sub btnStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep.Click
        ' ReplayTo raises ReplayingStepNo, which calls DoEvents, so another click can arrive
        ' during a replay. mReplaying drops it instead of starting a nested replay.
        If mReplaying Then Exit Sub
        mReplaying = True
        ReplayTo(StepNo)
        mReplaying = False
        StepNo += 1
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' lstr starts as Nothing, which VB concatenation treats as empty. With both traces on and no
    ''' replay running, the title reads like "RecordReplay 3 of 10 / file".
    ''' </summary>
    Private Sub UpdateTitle()
        Dim lstr As String
        If Record.TraceInfo Then lstr += "Record"
        If Replay.TraceInfo Then
            If mReplaying Then
                lstr += "Replaying "
            Else
                lstr += "Replay"
            End If
        End If
        If mReplaying Then
            Me.Text = lstr & " " & mCurrentReplayStep & " to " & StepNo & " of " & sReplaySteps.ReplaySteps.Count & " / " & sReplaySteps.FileName
            ToolTip1.SetToolTip(Me, " Replaying:  " & lstr & " " & grdREPLAYSTEPS.CurrentRowIndex & " to " & sReplaySteps.FileName & " recorded on " & sReplaySteps.DateTimeSave.ToLongDateString & "  " & sReplaySteps.DateTimeSave.ToLongTimeString)

        Else
            Me.Text = lstr & " " & StepNo & " of " & sReplaySteps.ReplaySteps.Count & " / " & sReplaySteps.FileName
            ToolTip1.SetToolTip(Me, " Replay-Trace:  " & lstr & " " & sReplaySteps.FileName & " recorded on " & sReplaySteps.DateTimeSave.ToLongDateString & "  " & sReplaySteps.DateTimeSave.ToLongTimeString)
        End If
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
    End Sub

    Private mUpdating As Boolean = False
    Private mReplaying As Boolean = False
    Private mForcedSelection As Boolean = False
    Private Sub grdREPLAYSTEPS_CurrentCellChanged(ByVal sender As Object, ByVal ne As System.EventArgs) Handles grdREPLAYSTEPS.CurrentCellChanged
        ' Selection changes made by UpdateTable, by the forced move below, or during a replay are
        ' ignored, and nothing is replayed while recording.
        If mUpdating Then Exit Sub
        If mForcedSelection Then Exit Sub
        If mReplaying Then Exit Sub
        If Record.TraceInfo Then
            SetMessage("Cannot Replay while recording ")
            Exit Sub
        End If
        Dim i As Integer
        i = grdREPLAYSTEPS.CurrentRowIndex
        ' Example: with StepNo = 5, a click on row 2 moves the grid back to row 5 and shows the
        ' warning. mForcedSelection keeps that move from coming back into this handler.
        If i < StepNo Then
            mForcedSelection = True
            grdREPLAYSTEPS.CurrentRowIndex = StepNo
            mForcedSelection = False
            SetMessage("You cannot go backwards in time, you may restart the application to proceed to this point")
            Exit Sub
        End If
        SetMessage("")
        ' Unlike btnStep, StepNo is not advanced after replaying, so it stays on the row the user
        ' chose.
        StepNo = i
        mReplaying = True
        ReplayTo(StepNo)
        mReplaying = False
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Shows the text both on the status bar and as its tooltip. An empty string clears the
    ''' message.
    ''' </summary>
    Friend Sub SetMessage(ByVal iStr As String)
        StatusBar1.Text = iStr
        ToolTip1.SetToolTip(StatusBar1, iStr)
    End Sub

    Private Sub mnuHighlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHighlight.Click
        ' Copies the menu item's current Checked state into ReplayHighlight.
        ReplayHighlight = mnuHighlight.Checked
    End Sub

    Private Sub mnuQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuick.Click
        ReplaySpeed = EnumReplaySpeed.Quick
    End Sub
    Private Sub mnuFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFast.Click
        ReplaySpeed = EnumReplaySpeed.Fast
    End Sub
    Private Sub mnuNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNormal.Click
        ReplaySpeed = EnumReplaySpeed.Normal
    End Sub
    Private Sub mnuSlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlow.Click
        ReplaySpeed = EnumReplaySpeed.Slow
    End Sub
    Private Sub mnuCrawling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCrawling.Click
        ReplaySpeed = EnumReplaySpeed.Crawling
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim lErrorMessage As String

        ' The last trace file used is stored under the registry key, with "c:/" when none is
        ' stored yet. A Nothing result from the dialog means the user cancelled.
        Dim lstrFile As String = RegistryGet(BExTrace.APPPrefix & "REPLAY", "TRCFILE", "c:/")
        lstrFile = BExControls.BExFileSelectBox.GetExistingFile(Nothing, lstrFile, "Replay Trace Files(.trpc)|*.trpc|All files(*.*)|*.*")
        If lstrFile Is Nothing Then Exit Sub
        RegistrySet(BExTrace.APPPrefix & "REPLAY", "TRCFILE", lstrFile)

        lErrorMessage = ""
        ' Whatever text LoadFromFile leaves in lErrorMessage is shown, so an empty result clears
        ' the status bar. The grid is then rebuilt from the loaded steps.
        ReplayController.LoadFromFile(lstrFile, lErrorMessage)
        SetMessage(lErrorMessage)

        UpdateTable()
    End Sub

    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Dim lErrorMessage As String
        Dim lstrFile As String = RegistryGet(BExTrace.APPPrefix & "REPLAY", "TRCFILE", "c:/")
        lstrFile = BExControls.BExFileSelectBox.GetNewOrOldFile(Nothing, lstrFile, "Replay Trace Files(.trpc)|*.trpc|All files(*.*)|*.*")
        If lstrFile Is Nothing Then Exit Sub
        RegistrySet(BExTrace.APPPrefix & "REPLAY", "TRCFILE", lstrFile)

        lErrorMessage = ""
        ReplayController.SaveToFile(lstrFile, -1, lErrorMessage)
        SetMessage(lErrorMessage)
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        ' With no file name yet, the command falls through to Save As so the user can choose one.
        If sReplaySteps.FileName = "" Then
            mnuSaveAs_Click(Nothing, Nothing)
            Exit Sub
        End If
        Dim lErrorMessage As String
        ReplayController.SaveToFile(sReplaySteps.FileName, -1, lErrorMessage)
        SetMessage(lErrorMessage)
    End Sub

    Private Sub mnuUpdateTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateTable.Click
        UpdateTable()
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Handler for ReplayListChangedOnRecording. It redraws the grid and title each time a step is
    ''' recorded.
    ''' </summary>
    Private Sub UpdateListDuringRecording()
        UpdateTable()
        UpdateTitle()
    End Sub

    Public mCurrentReplayStep As Integer = 0
    ''' <summary>
    ''' Marks row i as replayed and selects it. mForcedSelection is set around the selection so the
    ''' grid handler does not treat it as a user jump. Refresh, Update and DoEvents repaint the grid
    ''' during a long replay, so progress is visible step by step.
    ''' </summary>
    Private Sub SetCurrentReplayLine(ByVal i As Integer)
        dtbREPLAYSTEPS.Rows.Item(i).Item(dcoREPLAYED) = True
        mForcedSelection = True
        mCurrentReplayStep = i
        grdREPLAYSTEPS.Select(i)
        mForcedSelection = False
        grdREPLAYSTEPS.Refresh()
        grdREPLAYSTEPS.Update()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Handler for ReplayingStepNo. i is the grid row of the step being replayed, and it is also
    ''' shown as the start of the range in the title.
    ''' </summary>
    Private Sub UpdateReplayingStepNo(ByVal i As Integer)
        SetCurrentReplayLine(i)
        UpdateTitle()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        MsgBox("This is experimental Expert Functionality " & vbCrLf & " Good Luck " & vbCrLf & cUsageString)
    End Sub

    Private Sub mnuQuitReplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuitReplay.Click
        ' Both trace levels are set to Off before the form closes, so neither replay nor recording
        ' carries on after the window is gone.
        Replay.Level = TraceLevel.Off
        Record.Level = TraceLevel.Off
        Me.Close()
    End Sub
End Class
