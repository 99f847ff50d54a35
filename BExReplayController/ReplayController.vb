' Records user actions on registered forms and their child controls as a list of steps, saves that
' list as XML, and later replays it by finding each control again and setting properties or
' invoking methods through reflection. Two trace switches choose between recording and replay, and
' AnalyseEnvCommandline sets them from an environment variable and from "-RP" command-line
' switches, which it removes from the command line it hands back. A control is identified by a
' path that starts at a form registered under a type-name key and then walks child names and
' indices. The bypass calls let a method record its outcome while recording and, on replay, take
' that recorded outcome instead of running its normal action. Replay is paced by speed-dependent
' sleeps and optional flashing of the target control, and it keeps its position in the shared
' counters StepNo and msCurrentStep.
Imports System.IO
Imports System.Xml.Serialization

Imports System.Timers


Public Class ReplayController


    ''' <summary>
    ''' Prefix of the environment variable that names the record file; AnalyseEnvCommandline appends
    ''' BExTrace.APPPrefix to it.
    ''' </summary>
    Public Const cENVKEYRECORDFILE As String = "BEXRECORDFILE_"
    ''' <summary>'Replay' Trace Switch -> use Console or Env Variable BEXTRACE_REPLAY = Level
    '''  trace levels: ERROR  =1  WARNING=2  INFO=3  VERBOSE=4 default:0
    ''' </summary>
    Public Const cREPLAY As String = "REPLAY"
    Public Const cTRCFILE As String = "TRCFILE"
    ''' <summary>
    ''' Recording is on while Record.Level is above Off, and ControllerTerminate saves only when
    ''' this level reaches Info. Both switches start Off in the shared constructor.
    ''' </summary>
    Public Shared Record As TraceSwitch
    Public Shared Replay As TraceSwitch

''' <summary>
''' Counter appended to each bypass token. Every ByPass call made while recording or replaying
''' increments it, and nothing here resets it, so tokens stay distinct within a run.
''' </summary>
Private Shared msBypassNr As Integer = 0
''' <summary>
''' Args of the bypass step found by the last successful GetByPassResult; ObtainByPassResult returns
''' this array.
''' </summary>
Private Shared msLastRetrievedByPassResult() As Object

''' <summary>
''' Token that ByPass opened while recording and that RecordByPass has not yet closed; while it is
''' non-empty, nested bypasses are refused.
''' </summary>
Private Shared msCurrentRecordingToken As String


    ''' <summary>
    ''' InitSpeed and SmallSleepTime read only the member names; the numeric values take part in no
    ''' arithmetic here.
    ''' </summary>
    Friend Enum EnumReplaySpeed
        ' do not change values : they have a meaning:
        Quick = -2
        Fast = -1
        Normal = 0
        Slow = 1
        Crawling = 2
    End Enum


    ''' <summary>
    ''' Last step to replay automatically. It comes from -RPN and the start timer consumes it.
    ''' </summary>
    Private Shared sNumberDirectReplaySteps As Integer = 0
    ''' <summary>
    ''' Command-line arguments left after every "-RP" switch is removed; filled at the end of
    ''' AnalyseEnvCommandline.
    ''' </summary>
    Private Shared mStrippedCommandline() As String
    Private Shared sFrmReplayController As FrmReplayController
    ''' <summary>
    ''' Maps a type name to the last ReplayID that MakeReplayID handed out for that type.
    ''' </summary>
    Private Shared mRegTypesHash As New Hashtable
    ''' <summary>
    ''' Maps a key from GetKey to the registered form; GetBaseControl resolves the "{...}" part of a
    ''' control path through this table.
    ''' </summary>
    Private Shared mRegisteredReplayObjects As New Hashtable
    Private Shared msReplaysteps As New ReplayStepList
    Friend Shared ReplayHighlight As Boolean = False
    Friend Shared ReplaySpeed As EnumReplaySpeed = EnumReplaySpeed.Normal
    ''' <summary>
    ''' Index of the next step ReplayTo will execute; it is reset to 0 whenever sReplaySteps is
    ''' assigned.
    ''' </summary>
    Friend Shared StepNo As Integer = 0


    ''' <summary>
    ''' Raised after a step is appended while recording, so a listening view can refresh its list.
    ''' </summary>
    Friend Shared Event ReplayListChangedOnRecording()
    ''' <summary>
    ''' Raised by ReplayTo before each step is processed, including ByPass steps it then skips.
    ''' </summary>
    Friend Shared Event ReplayingStepNo(ByVal eStepNo As Integer)


    Shared Sub New()
        Record = New TraceSwitch("RECORD", "Turns on Replay Recording")
        Replay = New TraceSwitch(cREPLAY, "Turns on Replay")
        Record.Level = TraceLevel.Off
        Replay.Level = TraceLevel.Off
        ' Assigning through the property also resets StepNo to 0.
        sReplaySteps = New ReplayStepList
    End Sub

    ''' <summary>
    ''' Builds a Method step whose control path comes from the delegate's target; it stores no
    ''' member name and raises no change event.
    ''' </summary>
    Private Shared Sub RecordMethodInt(ByRef iMethodInfo As [Delegate], ByVal iMethodArgs() As Object, _
    Optional ByVal iDispString As String = "MethodCall", Optional ByVal iHighlightControl As Control = Nothing)
        Dim lRS As New ReplayStep
        lRS.StepType = ReplayStep.RPTypes.Method
        lRS.DisplayString = iDispString
        lRS.ControlPath = GetControlPath(CType(iMethodInfo.Target, Control))
        lRS.Args = iMethodArgs
        If Not iHighlightControl Is Nothing Then
            lRS.HighLightControlPath = GetControlPath(iHighlightControl)
        End If
        sReplaySteps.ReplaySteps.Add(lRS)
    End Sub

    ''' <summary>
    ''' Builds a Method step for a named member. ReplayTo later looks up MemberName on the control
    ''' resolved from ControlPath and invokes it.
    ''' </summary>
    Private Shared Sub RecordMethodInt(ByVal iInstance As Control, ByRef iMethodInfo As Reflection.MethodBase, ByVal iMethodArgs() As Object, _
    Optional ByVal iDispString As String = "MethodCall", Optional ByVal iHighlightControl As Control = Nothing)
        Dim lRS As New ReplayStep
        lRS.StepType = ReplayStep.RPTypes.Method
        lRS.DisplayString = iDispString
        lRS.MemberName = iMethodInfo.Name
        ' If iInstance belongs to no registered form, ControlPath is Nothing here, yet the step is
        ' still added.
        lRS.ControlPath = GetControlPath(iInstance)
        lRS.Args = iMethodArgs
        If Not iHighlightControl Is Nothing Then
            lRS.HighLightControlPath = GetControlPath(iHighlightControl)
        End If
        sReplaySteps.ReplaySteps.Add(lRS)
        RaiseEvent ReplayListChangedOnRecording()
    End Sub

    ''' <summary>
    ''' Frame 1 of the stack trace is the method that called RecordMethod, so the recorded member
    ''' name is the caller's own name. Replay re-invokes that method by name with iMethodArgs, so
    ''' this has to be called from inside the method that should be replayed.
    ''' </summary>
    Public Shared Sub RecordMethod(ByVal iInstance As Control, ByVal iMethodArgs() As Object, _
     Optional ByVal iDispString As String = "MethodCall", Optional ByVal iHighlightControl As Control = Nothing)
        Dim lFrame As New StackFrame
        Dim lTrace As New StackTrace(False)
        lFrame = lTrace.GetFrame(1)
        Dim lFrameName As Reflection.MethodBase = lFrame.GetMethod
        RecordMethodInt(iInstance, lFrameName, iMethodArgs, iDispString, iHighlightControl)
    End Sub

    ''' <summary>
    ''' Common body of the typed RecordPropertyChange overloads. It stores the value as text
    ''' together with its type name so that ReplayTo can parse it back.
    ''' </summary>
    Private Shared Sub RecordPropertyChangeInt(ByVal iControl As Control, ByVal iPropertyInfo As Reflection.PropertyInfo, _
    ByVal iValueString As String, ByVal iValueTypeName As String, _
    Optional ByVal iDisplayString As String = "PropertyChange")
        Dim lReplayStep As New ReplayStep
        lReplayStep.StepType = ReplayStep.RPTypes.PropertyChange
        lReplayStep.ControlPath = GetControlPath(iControl)
        ' A control outside any registered form has no path, so the change is dropped silently
        ' rather than recorded as a step that could not be resolved on replay.
        If lReplayStep.ControlPath Is Nothing Then
            Exit Sub
        End If
        lReplayStep.MemberName = iPropertyInfo.Name
        lReplayStep.DisplayString = iDisplayString
        lReplayStep.Value = iValueString
        ' ValueType holds Type.Name, so an Integer is stored as "Int32" and a Boolean as
        ' "Boolean"; ReplayTo compares against the same names.
        lReplayStep.ValueType = iValueTypeName
        sReplaySteps.ReplaySteps.Add(lReplayStep)
        RaiseEvent ReplayListChangedOnRecording()
    End Sub

    Public Shared Sub RecordPropertyChange(ByVal iControl As Control, ByVal iPropertyInfo As Reflection.PropertyInfo, _
    ByVal iValue As String, _
    Optional ByVal iDisplayString As String = "PropertyChange")
        RecordPropertyChangeInt(iControl, iPropertyInfo, iValue, GetType(String).Name, iDisplayString)
    End Sub
    Public Shared Sub RecordPropertyChange(ByVal iControl As Control, ByVal iPropertyInfo As Reflection.PropertyInfo, _
    ByVal iValue As Integer, _
    Optional ByVal iDisplayString As String = "PropertyChange")
        RecordPropertyChangeInt(iControl, iPropertyInfo, iValue.ToString, GetType(Integer).Name, iDisplayString)
    End Sub
    Public Shared Sub RecordPropertyChange(ByVal iControl As Control, ByVal iPropertyInfo As Reflection.PropertyInfo, _
    ByVal iValue As Boolean, _
    Optional ByVal iDisplayString As String = "PropertyChange")
        RecordPropertyChangeInt(iControl, iPropertyInfo, iValue.ToString, GetType(Boolean).Name, iDisplayString)
    End Sub

    ''' <summary>
    ''' Finds the property by name, ignoring case and including non-public members, then reads its
    ''' current value from the control and records it.
    ''' </summary>
    Public Shared Sub RecordPropertyChange(ByVal iControl As Control, ByVal iPropertyName As String, _
           Optional ByVal iDisplayString As String = "PropertyChange")
        Dim lPropertyInfo As Reflection.PropertyInfo = iControl.GetType.GetProperty(iPropertyName, Reflection.BindingFlags.Instance Or _
            Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.NonPublic Or _
            Reflection.BindingFlags.GetField Or Reflection.BindingFlags.SetField Or Reflection.BindingFlags.GetProperty Or _
            Reflection.BindingFlags.OptionalParamBinding)
        ' A readable text is built only when the caller kept the default; control "txtName" with
        ' property "Text" gives "txtName.Text changed".
        If iDisplayString = "PropertyChange" Then
            iDisplayString = iControl.Name & "." & lPropertyInfo.Name & " changed"
        End If
        Dim lValue As Object = lPropertyInfo.GetValue(iControl, Nothing)
        ReplayController.RecordPropertyChange(iControl, lPropertyInfo, lPropertyInfo.GetValue(iControl, Nothing), iDisplayString)
    End Sub


#Region "ByPass"

    ' Depending of Bypassable, False is returned if ByPassingSkipping is neceessary
    ' positive return value in iToken indicates ByPassing
    ' ByPasssible = recording or Replaying (but not running as usual )
    ' iToken contains the 'Current active bypassnumber/ variable (orgiinally set to nothing)
    ' actions to be done after the Call of Bypassable are complete :
    ' 1. On Replay (iToken >0) : the Arguments needed to modify the current state have been 
    ' recorded at the time of the last recording. The return values will be non ='else 
    ' ByPassCall will be recorded. The recorded values nees to be obtained from ReplayStep 0

    ' 2. On Recording: 
    ' RecordByPass needs to be called 
    ' with the arguments which are needed to carry out the action which has been ByPassed
    ' The same Bypassnumber ,iToken= -1 ,which was returned is used. As additional check
    'the Bypass Token has to match that number. 

    Private Shared Sub RecordByPassInt(ByRef iMethodInfo As [Delegate], ByVal iMethodArgs() As Object, _
   Optional ByVal iDispString As String = "MethodCall")
        ' The delegate form stores a Method step, not a ByPass step, and takes its control path
        ' from the delegate's target.
        Dim lRS As New ReplayStep
        lRS.StepType = ReplayStep.RPTypes.Method
        lRS.DisplayString = iDispString
        lRS.ControlPath = GetControlPath(CType(iMethodInfo.Target, Control))
        lRS.Args = iMethodArgs
        sReplaySteps.ReplaySteps.Add(lRS)
        RaiseEvent ReplayListChangedOnRecording()
    End Sub

    ''' <summary>
    ''' Stores a ByPass step whose only lookup data is MemberName; GetByPassResult matches it
    ''' against the start of a replay token.
    ''' </summary>
    Private Shared Sub RecordByPassInt(ByRef iMethodInfo As Reflection.MethodBase, ByVal iMethodArgs() As Object, _
    Optional ByVal iDispString As String = "ByPassCall")
        Dim lRS As New ReplayStep
        lRS.StepType = ReplayStep.RPTypes.ByPass
        lRS.DisplayString = iDispString
        lRS.MemberName = iMethodInfo.Name
        ' Left empty because ByPass steps are never resolved to a control; ReplayTo skips them
        ' before calling GetControl.
        lRS.ControlPath = ""
        lRS.Args = iMethodArgs
        sReplaySteps.ReplaySteps.Add(lRS)
        RaiseEvent ReplayListChangedOnRecording()
    End Sub


    ' returns TRUE if called during Replay and return values should be obtained using
    ' ObtainByPassResult
    ' returns FALSE if the normal action of the function should be ecxcuted 
    ' and the return values should be obtained in the normal way
    ' eToken: used on replay top obtain the return values: this Token should be passed to ObainByPaassResult, 
    'and RecordByPass
    Public Shared Function ByPass(ByRef eToken As String) As Boolean
        Dim lFrame As StackFrame
        Dim lTrace As StackTrace
        Dim lFrameName As Reflection.MethodBase

        ' Recording takes precedence: the replay branch runs only while Record is Off. When both
        ' switches are Off the function returns False and leaves eToken untouched.
        If Record.Level = TraceLevel.Off Then
            If Replay.Level = TraceLevel.Off Then
                Return False
            End If
            lFrame = New System.Diagnostics.StackFrame
            lTrace = New System.Diagnostics.StackTrace(False)
            ' Frame 1 is the method that called ByPass, and its name becomes the token prefix. For
            ' example, a call from LoadData when the counter was 2 gives "LoadData_3".
            lFrame = lTrace.GetFrame(1)
            lFrameName = lFrame.GetMethod
            msBypassNr = msBypassNr + 1
            eToken = lFrameName.Name & "_" & CStr(msBypassNr)
            ' On a hit, msLastRetrievedByPassResult holds the recorded args and the caller should
            ' read them through ObtainByPassResult. A miss returns False so the normal code runs.
            If GetByPassResult(eToken, msLastRetrievedByPassResult) Then
                Return True
            End If
            Return False
        Else
            Dim lFrame2 As StackFrame
            Dim lTrace2 As StackTrace
            Dim lFrameName2 As Reflection.MethodBase
            lFrame2 = New System.Diagnostics.StackFrame
            lTrace2 = New System.Diagnostics.StackTrace(False)
            lFrame2 = lTrace2.GetFrame(1)
            lFrameName2 = lFrame2.GetMethod
            ' While one bypass is open, an inner ByPass returns False without setting eToken, so
            ' the inner RecordByPass does not match the open token and records nothing.
            If msCurrentRecordingToken <> "" Then
                BExTrace.WriteLine("Warning: Skipping nested bypass: Top already valid:Top=" & msCurrentRecordingToken & "/ current=" & lFrameName2.Name)
                Return False
            End If
            msBypassNr = msBypassNr + 1
            eToken = lFrameName2.Name & "_" & CStr(msBypassNr)
            ' Recording returns False here as well, so the real code runs; the token stays open
            ' until RecordByPass receives this same token.
            msCurrentRecordingToken = eToken
            Return False
        End If

    End Function

    ' obtains the actual return value(s) during ByPassing during Replay 
    Public Shared Function ObtainByPassResult(ByVal iToken As String) As Object()
        Return msLastRetrievedByPassResult
    End Function

    ' record 
    Public Shared Sub RecordByPass(ByVal iToken As String, ByVal iByPassArgs() As Object, _
    Optional ByVal iDispString As String = "Bypass")
        ' A token that does not match, including one from a refused nested bypass, records nothing
        ' and leaves the open token in place.
        If iToken <> msCurrentRecordingToken Then
            Exit Sub
        End If
        Dim lFrame As New StackFrame
        Dim lTrace As New StackTrace(False)
        ' MemberName comes from the method that calls RecordByPass. On replay it is matched
        ' against the prefix of the token that ByPass built from its own caller, so both calls
        ' need to come from the same method.
        lFrame = lTrace.GetFrame(1)
        Dim lFrameName As Reflection.MethodBase = lFrame.GetMethod
        RecordByPassInt(lFrameName, iByPassArgs, iDispString)
        ' Clearing the token allows the next top-level ByPass to open a new one.
        msCurrentRecordingToken = ""
    End Sub

#End Region

#Region "Timer to start Replay without form display"


    ''' <summary>
    ''' One-shot timer that starts the direct replay after the -RPD delay; only
    ''' AnalyseEnvCommandline creates it.
    ''' </summary>
    Private Shared WithEvents sTimerReplayStart As System.Timers.Timer



    Private Shared Sub TimerReplayStart_Elapsed(ByVal sender As Object, ByVal iTimer As ElapsedEventArgs) Handles sTimerReplayStart.Elapsed
        ' Stopped and released on the first tick so the direct replay runs once.
        sTimerReplayStart.Stop()

        sTimerReplayStart = Nothing
        If sNumberDirectReplaySteps > 0 Then
            ' Runs on the thread that created the synchronizing control, because that control is
            ' the timer's SynchronizingObject.
            ReplayTo(sNumberDirectReplaySteps)
        End If
    End Sub

#End Region


#Region "Commandline"

    ''' <summary>
    ''' Written to the console whenever an unrecognised -RP switch is found.
    ''' </summary>
    Public Shared ReadOnly Property cUsageString() As String
        Get
            Return "** ReplayTrace Functionality **" & vbCrLf & _
            "CommandlineParameter starting with -RP are control the functionality " & vbCrLf & _
            " The following parameters are defined: " & vbCrLf & _
            " -RPS<recordfile>          : 'Save' Trace to recordfile " & vbCrLf & _
            "   (also via Env BEXRECORDFILE_" & BExTrace.APPPrefix & ")" & vbCrLf & _
            " -RPO<existing-replayfile> : 'Open'  load the replayfile and replay it  " & vbCrLf & _
            " -RPT[Quick|Fast|Normal|Slow|Crawling]  e.g. -RPTQ   " & vbCrLf & _
            " -RPH[ighlight]            : Turn on Highlighting while replaying  " & vbCrLf & _
            " -RPN[###]                 : replay up to step n directly ,9999 to replay to end " & vbCrLf & _
            " -RPD[###]                 : Time (in ms ) untile replay is started " & _
            "(used to bring up form (default 2 sec! ) " & vbCrLf & _
            " -RPW[+][-]  (default is yes if any parameter is set) " & _
            "indicated whether the Window should pop up  "
        End Get
    End Property
    Public Shared ReadOnly Property StrippedCommandline() As String()
        Get
            Return mStrippedCommandline
        End Get
    End Property

    ''' <summary>
    ''' lokLine marks that recording was requested and lGotReplayFileFromCommandline that replay was
    ''' requested. When both appear, replay wins and recording stays off.
    ''' </summary>
    Public Shared Sub AnalyseEnvCommandline()
        Dim lMsg As String
        Dim lokLine As Boolean = False
        Dim l As String
        Dim lStartTimer As Integer
        Dim lNumReplaytoDirect As Integer
        Dim lDoDisplayForm As Boolean
        Dim lGotReplayFileFromCommandline As Boolean = False
        Dim lNewCommandline As New ArrayList
        Dim lCheckPopupWindow As Boolean
        Dim lPopupWindowFlagCommandLine As Boolean = False
        Dim lPopupWindowFlagCommandLineNeg As Boolean = False
        lNumReplaytoDirect = 0
        ' Default delay before the direct replay is 2000 ms; -RPD overrides it.
        lStartTimer = 2000
        Try
            ' The environment variable names the record file; a later -RPS or -RPO still replaces
            ' the file name.
            sReplaySteps.FileName = Environment.GetEnvironmentVariable(cENVKEYRECORDFILE & BExTrace.APPPrefix)
            ' A set variable requests recording; the GoTo skips only the Else branch.
            If Not sReplaySteps.FileName Is Nothing Then
                lokLine = True
                GoTo endw2

            Else
                ' An unset variable leaves an empty file name rather than Nothing.
                sReplaySteps.FileName = ""

            End If
        Catch ex As Exception
        End Try
endw2:
        Dim lCmdItem As String
        ' GetCommandLineArgs lists the executable path first; it has no "-RP" prefix, so it is
        ' kept in the stripped command line.
        For Each lCmdItem In Environment.GetCommandLineArgs
            l = lCmdItem.ToUpper
            ' Switches are matched on their first four characters in upper case, while values are
            ' cut from the original lCmdItem so that file names keep their case.
            Select Case Left(l, 4)
                Case "-RPS"
                    ' Once -RPO has been seen, any later -RPS is ignored, and an -RPS that comes
                    ' before -RPO is overridden by it.
                    If Not lGotReplayFileFromCommandline Then
                        lokLine = True
                        sReplaySteps.FileName = lCmdItem.Substring(4)
                    End If
                Case "-RPO"
                    lGotReplayFileFromCommandline = True
                    ' Replay cancels any recording request, whether it came from the environment
                    ' or from an earlier -RPS.
                    lokLine = False
                    sReplaySteps.FileName = lCmdItem.Substring(4)
                Case "-RPT"
                    ' Only the fifth character counts: "-RPTSlow" and "-RPTS" both select Slow,
                    ' and an unknown letter leaves the speed unchanged.
                    InitSpeed(l.Substring(4, 1).Chars(0))
                Case "-RPW"
                    ' "-RPW" alone or "-RPW-..." sets lPopupWindowFlagCommandLine; the Neg flag is
                    ' set only when the text after "-RPW" starts with "+" and the whole switch is
                    ' longer than five characters.
                    If lCmdItem.Length >= 5 Then
                        lCheckPopupWindow = lCmdItem.Substring(4).StartsWith("-")
                    Else
                        lCheckPopupWindow = True
                    End If
                    lPopupWindowFlagCommandLine = lCheckPopupWindow
                    If lCmdItem.Length > 5 Then
                        lPopupWindowFlagCommandLineNeg = lCmdItem.Substring(4).StartsWith("+")
                    Else
                        lPopupWindowFlagCommandLineNeg = False
                    End If
                Case "-RPN"
                    ' A value that does not parse is ignored, leaving 0 and so no direct replay.
                    Try
                        lNumReplaytoDirect = Integer.Parse(lCmdItem.Substring(4))
                    Catch
                    End Try

                Case "-RPD"
                    ' A value that does not parse keeps the 2000 ms default.
                    Try
                        lStartTimer = Integer.Parse(lCmdItem.Substring(4))

                    Catch
                    End Try
                Case "-RPH"
                    ReplayHighlight = True
                Case Else
                    ' Unknown -RP switches are reported and dropped; every other argument is
                    ' passed through.
                    If l.StartsWith("-RP") Then 'ignore other
                        Console.WriteLine(" unknown Replay Commandline Switch " & lCmdItem & " usage: " & cUsageString)
                    Else
                        lNewCommandline.Add(lCmdItem)
                    End If
            End Select
        Next

        ' On replay the form is shown unless lPopupWindowFlagCommandLine was set; when recording
        ' it is shown only with the "+" flag. For example, "-RPOrun.xml" alone shows it, and
        ' "-RPOrun.xml -RPW-" does not.
        lDoDisplayForm = (lGotReplayFileFromCommandline And Not lPopupWindowFlagCommandLine) Or (lokLine And lPopupWindowFlagCommandLineNeg)
        If lGotReplayFileFromCommandline Then
            ' The load message is shown in the form if the form is displayed. A failed load keeps
            ' the list built by the shared constructor, and replay is still switched on.
            LoadFromFile(sReplaySteps.FileName, lMsg)
            ' Exactly one of the two switches is enabled; ByPass and ControllerTerminate check
            ' these levels.
            Record.Level = TraceLevel.Off
            Replay.Level = TraceLevel.Verbose
        Else ' Record only when no Replay
            If lokLine Then
                Replay.Level = TraceLevel.Off
                Record.Level = TraceLevel.Verbose

            End If

        End If
        If lDoDisplayForm Then
            ShowReplayForm()
            sFrmReplayController.SetMessage(lMsg)
        End If
        ' A direct replay needs both a replay file and -RPN above 0. -RPN9999 replays to the end
        ' because ReplayTo stops at the list's count.
        If lGotReplayFileFromCommandline And lNumReplaytoDirect > 0 Then
            sNumberDirectReplaySteps = lNumReplaytoDirect
            sTimerReplayStart = New System.Timers.Timer(lStartTimer)
            ' Reading Handle forces the window handle to be created on this thread, which lets the
            ' timer marshal Elapsed onto it through SynchronizingObject.
            Dim lSyncControl As New Control
            Dim lSyncHandle As IntPtr = lSyncControl.Handle
            sTimerReplayStart.SynchronizingObject = lSyncControl
            sTimerReplayStart.Start()
        End If
        ' ToArray with GetType(String) produces a String array, which the cast requires, rather
        ' than an Object array.
        mStrippedCommandline = CType(lNewCommandline.ToArray(GetType(String)), String())
    End Sub


    ''' <summary>
    ''' Saves the recording to the file named by the environment variable or by -RPS, but only when
    ''' recording was switched on and a file name exists.
    ''' </summary>
    Public Shared Sub ControllerTerminate()
        If Record.TraceInfo Then
            If Not sReplaySteps.FileName Is Nothing AndAlso _
            sReplaySteps.FileName.Length <> 0 Then
                ReplayController.SaveToFile(sReplaySteps.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new form when none exists or when the previous one was closed and disposed, then
    ''' shows it.
    ''' </summary>
    Public Shared Sub ShowReplayForm()
        If sFrmReplayController Is Nothing Or ( _
        Not sFrmReplayController Is Nothing AndAlso _
        sFrmReplayController.IsDisposed) Then
            sFrmReplayController = New FrmReplayController
        End If
        sFrmReplayController.Show()

    End Sub
    ''' <summary>
    ''' Does nothing if the form was never created.
    ''' </summary>
    Public Shared Sub HideReplayForm()
        If sFrmReplayController Is Nothing Then
            Exit Sub
        End If
        sFrmReplayController.Hide()

    End Sub


#End Region

#Region "Control Name Handling"

    ' the contro path is unique 
    Friend Shared Function GetControlPath(ByVal iControl As Control) As String
        ' RecurseName returns "" or a path starting with "/" when no ancestor is registered; such
        ' controls get Nothing as their path.
        Dim lName As String = RecurseName(iControl)
        If lName.Length = 0 Or lName.StartsWith("/") Then
            Return Nothing
        Else
            Return lName
        End If
    End Function

    ''' <summary>
    ''' Resolves a path built by RecurseName: the "{key}" part selects the registered form and the
    ''' rest is walked child by child. "{FrmMain&lt;0&gt;}FrmMain/pnlTop[2]/txtName[0]" gives base
    ''' "FrmMain&lt;0&gt;" and tail "pnlTop[2]/txtName[0]".
    ''' </summary>
    Friend Shared Function GetControl(ByVal iControlPath As String) As Control
        Dim lControlBase As String
        Dim lControl As Control
        Dim lTail As String
        SplitBaseTail(iControlPath, lControlBase, lTail)
        lControl = GetBaseControl(lControlBase)
        Return GetControlRecurse(lControl, lTail)
    End Function

    ''' <summary>
    ''' An unregistered key falls through without a Return, so the function gives Nothing.
    ''' </summary>
    Private Shared Function GetBaseControl(ByVal iControlID As String) As Control
        If mRegisteredReplayObjects.ContainsKey(iControlID) Then
            Return CType(mRegisteredReplayObjects(iControlID), Control)
        End If
    End Function

    ''' <summary>
    ''' Each call consumes one path segment. An empty tail, or a tail equal to this control's own
    ''' name, ends the walk at iControl, and the walk throws when no child carries the segment's
    ''' name.
    ''' </summary>
    Public Shared Function GetControlRecurse(ByVal iControl As Control, ByVal iControlPath As String) As Control
        If iControlPath = "" Then
            Return iControl
        End If
        If iControlPath = iControl.Name Then
            Return iControl
        End If
        Dim lIndex As Integer
        Dim lTail As String
        Dim lHead As String
        SplitRootTail(iControlPath, lHead, lIndex, lTail)
        ' The recorded index is tried first. If the child there has a different name, the children
        ' are searched by name, so a path still resolves after siblings are reordered. Without an
        ' "[n]" suffix, lIndex stays 0.
        If lIndex < iControl.Controls.Count AndAlso iControl.Controls.Item(lIndex).Name = lHead Then
            Return GetControlRecurse(iControl.Controls.Item(lIndex), lTail)
        End If
        For Each lCx As Control In iControl.Controls
            If lCx.Name = lHead Then
                Return GetControlRecurse(lCx, lTail)
            End If
        Next

        Throw New System.Exception("Cannot find control " & iControlPath)

    End Function


#Region "strings interpretions"

    ''' <summary>
    ''' Splits off the first segment and its index: "pnlTop[2]/txtName[0]" gives root "pnlTop",
    ''' index 2 and tail "txtName[0]".
    ''' </summary>
    Private Shared Function SplitRootTail(ByVal iString As String, _
    ByRef eRoot As String, ByRef eIndex As Integer, ByRef eTail As String) As Boolean
        Dim lI As Integer
        lI = iString.IndexOf("/")
        If lI = -1 Then
            eRoot = iString
            eTail = ""
        Else
            eRoot = iString.Substring(0, lI)
            eTail = iString.Substring(lI + 1)
        End If
        If eRoot.EndsWith("]") Then
            Dim lJ As Integer
            lJ = eRoot.IndexOf("[")
            ' Takes the digits between the brackets: for "pnlTop[2]", lJ is 6 and the length is 9,
            ' so Substring(7, 1) gives "2".
            eIndex = Integer.Parse(eRoot.Substring(lJ + 1, eRoot.Length - lJ - 2))
            eRoot = eRoot.Substring(0, lJ)
            Return True
        Else
            'another control as child
            Return True
        End If
    End Function
    ''' <summary>
    ''' Expects a path that starts with "{": the base is the text between that first character and
    ''' the first "}". The tail starts after the first "/", which drops the form name that sits
    ''' between "}" and "/"; a path with no "/" therefore points at the form itself.
    ''' </summary>
    Private Shared Function SplitBaseTail(ByVal iString As String, _
    ByRef eBase As String, ByRef eTail As String) As Boolean
        eBase = iString.Substring(1, iString.IndexOf("}") - 1)
        Dim lI As Integer = iString.IndexOf("/")
        If lI > -1 Then
            eTail = iString.Substring(lI + 1)
        Else
            eTail = ""
        End If
        Return True
    End Function

#End Region


    ' name  path ending with [n] per recursion
    Private Shared Function RecurseName(ByVal iControl As Control) As String
        Dim lkey As String
        lkey = GetKey(iControl)
        ' Builds the path from the bottom up. A registered control ends the recursion with
        ' "{key}Name", and each child adds "/Name[index]" using its index in the parent's
        ' Controls. With form key "FrmMain<0>", pnlTop at index 2 and txtName at index 0, the
        ' result is "{FrmMain<0>}FrmMain/pnlTop[2]/txtName[0]".
        If Not lkey Is Nothing Then
            Return "{" & lkey & "}" & iControl.Name
        ElseIf iControl.Parent Is Nothing Then
            Return ""
        Else
            Return RecurseName(iControl.Parent) & "/" & iControl.Name & "[" & CStr(iControl.Parent.Controls.IndexOf(iControl)) & "]"
        End If

    End Function

#End Region

#Region "Register Form for Recording"

    ''' <summary>
    ''' Hands out a sequence number per short type name: the first call for a type returns 0 and
    ''' stores 0, and later calls return 1, then 2. Types that share a short name also share one
    ''' count.
    ''' </summary>
    Public Shared Function MakeReplayID(ByVal i As Object) As Integer
        If mRegTypesHash.ContainsKey(i.GetType.Name) Then
            MakeReplayID = CInt(mRegTypesHash(i.GetType.Name)) + 1
            mRegTypesHash(i.GetType.Name) = MakeReplayID

        Else
            mRegTypesHash.Add(i.GetType.Name, 0)
        End If
    End Function


    Public Shared Sub Register(ByVal i As Object)
        ' Objects that are not ReplayFormBase have no key and are ignored. Hashtable.Add throws on
        ' a duplicate key, so two objects with the same type name and ReplayID cannot both be
        ' registered.
        If GetKey(i) Is Nothing Then
            ' not public interfaces must not be registered
            Exit Sub
        End If
        mRegisteredReplayObjects.Add(GetKey(i), i)
    End Sub

    Public Shared Function MakeKey(ByVal i As Object, ByVal iID As String) As String
        ' A type named FrmMain with ID "0" gives "FrmMain<0>".
        Return i.GetType.Name & "<" & iID & ">"
    End Function

    Public Shared Function GetKey(ByVal i As Object) As String
        ' Only ReplayFormBase instances have a key; for any other object the cast throws
        ' InvalidCastException, which is caught and turned into Nothing.
        Try
            Dim lName As String
            lName = CType(i, ReplayFormBase).ReplayID.ToString
            Return MakeKey(i, lName)
        Catch ex As InvalidCastException
            Return Nothing
        End Try


    End Function

    Public Shared Function GetKeySafe(ByVal iControl As Control) As String
        ' Unlike GetKey, a null control gives the text "nothing", and any exception gives Nothing.
        If iControl Is Nothing Then
            Return "nothing"
        End If
        Try
            Dim lName As String
            lName = CType(iControl, ReplayFormBase).ReplayID.ToString
            Return MakeKey(iControl, lName)
        Catch
            Return Nothing

        End Try

    End Function


#End Region

#Region " Replaysteps"

    ''' <summary>
    ''' Replay position shared by ReplayTo and GetByPassResult. ReplayTo sets it to the step being
    ''' replayed, and GetByPassResult moves it past the steps it scans.
    ''' </summary>
    Private Shared msCurrentStep As Integer

    ''' <summary>
    ''' The setter resets StepNo so that a newly loaded list replays from its first step;
    ''' msCurrentStep is not reset here.
    ''' </summary>
    Friend Shared Property sReplaySteps() As ReplayStepList
        Get
            Return msReplaysteps
        End Get
        Set(ByVal Value As ReplayStepList)
            ReplayController.StepNo = 0
            msReplaysteps = Value
        End Set
    End Property


#End Region

#Region "  Replay Functions" 'one to do it all!

    Private Shared Sub InitSpeed(ByVal iC As Char)
        ' Takes the first letter of a speed name in either case; any other letter leaves
        ' ReplaySpeed unchanged.
        Select Case Char.ToLower(iC)
            Case "q"c
                ReplaySpeed = EnumReplaySpeed.Quick
            Case "f"c
                ReplaySpeed = EnumReplaySpeed.Fast
            Case "n"c
                ReplaySpeed = EnumReplaySpeed.Normal
            Case "s"c
                ReplaySpeed = EnumReplaySpeed.Slow
            Case "c"c
                ReplaySpeed = EnumReplaySpeed.Crawling
        End Select
    End Sub

    ' used to retrieve a result to the current  enquiry
    ' this function should not be used to obtain result of other 
    '  actions done on command (indexevents)

    ' Called by ByPass in ReplayController
    ' Behaviour changed: ByPass will be called at the very beginning of the method
    ' which will be ByPassed, followed immediately by the result retrieval
    Private Shared Function GetByPassResult(ByVal iToken As String, _
    ByRef eValues() As Object) As Boolean
        Dim lRP As ReplayStep
        ' Scans at most four steps from msCurrentStep for a ByPass step whose MemberName is a
        ' prefix of the token; the upper bound is fixed when the loop starts. With msCurrentStep
        ' 5, 20 steps and token "LoadData_3", steps 5 to 8 are checked, and a ByPass step
        ' "LoadData" at 7 returns its Args and leaves msCurrentStep at 8. A miss also leaves
        ' msCurrentStep at 8 and returns False.
        For i As Integer = msCurrentStep To Math.Min(sReplaySteps.ReplaySteps.Count, _
        msCurrentStep + 3)
            msCurrentStep = i
            ' Guards the index when the upper bound equals Count.
            If i >= sReplaySteps.ReplaySteps.Count Then
                Exit For
            End If
            lRP = CType(sReplaySteps.ReplaySteps(i), ReplayStep)
            If lRP.StepType = ReplayStep.RPTypes.ByPass AndAlso iToken.StartsWith(lRP.MemberName) Then
                eValues = lRP.Args
                BExTrace.WriteLine("Found ReplayByPassValues at " & CStr(i) & "/" & CStr(msCurrentStep))
                msCurrentStep = msCurrentStep + 1
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Replays from StepNo through iToStepNo inclusive, stops at the end of the list, then stores
    ''' the next step in StepNo. Starting from StepNo 0 on 10 steps, ReplayTo(4) runs steps 0 to 4
    ''' and leaves StepNo at 5, and a later call continues from there.
    ''' </summary>
    Public Shared Sub ReplayTo(ByVal iToStepNo As Integer)
        Dim lRP As ReplayStep

        Dim lC, lHighlightControl As Control
        Dim lOK As Boolean
        Dim lPI As Reflection.PropertyInfo
        Dim lMI As Reflection.MethodInfo
        Dim lStep As Integer

        For lStep = ReplayController.StepNo To iToStepNo
            ' Keeps msCurrentStep in line so that bypass lookups made during this step search from
            ' here.
            msCurrentStep = lStep
            If lStep >= sReplaySteps.ReplaySteps.Count Then
                Exit For
            End If
            RaiseEvent ReplayingStepNo(lStep)

            lRP = CType(sReplaySteps.ReplaySteps(lStep), ReplayStep)
            ' all ByPassCalls wil be handled in GetByPassCurrent
            If lRP.StepType = ReplayStep.RPTypes.ByPass Then
                BExTrace.WriteLine("Warning: Skipping ByPass Step ! on Replay")
                ' ByPass steps are consumed by GetByPassResult from inside the replayed code, not
                ' executed here.
                Continue For
            End If
            ' An unresolvable path throws and ends the replay at this step; StepNo is then not
            ' updated.
            lC = GetControl(lRP.ControlPath)

            ' Highlighting replaces the plain delay; a control that is neither a TextBox nor a
            ' ButtonBase still gets the delay inside HighlightControl.
            If ReplayHighlight Then
                If lRP.HighLightControlPath.Length > 0 Then
                    lHighlightControl = GetControl(lRP.HighLightControlPath)
                Else
                    lHighlightControl = lC
                End If
                HighlightControl(lHighlightControl)
            Else
                ReplayDelayWaitTime()
            End If

            Select Case lRP.StepType
                Case ReplayStep.RPTypes.ByPass
                    BExTrace.WriteLine("Warning: Skipping ByPass Step ! on Replay")
                Case ReplayStep.RPTypes.Method
                    ' Looks up the method by name alone, public or not, on the resolved control's
                    ' runtime type.
                    lMI = lC.GetType.GetMethod(lRP.MemberName, _
                    Reflection.BindingFlags.Instance Or _
                    Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or _
                    Reflection.BindingFlags.OptionalParamBinding)

                    lOK = False
                    ' Tries three argument lists in turn: the recorded args, then no args, then
                    ' (Nothing, Nothing) for an event-handler signature. Only a parameter-count
                    ' mismatch moves on to the next attempt; any other exception from the invoked
                    ' method propagates.
                    Try
                        lMI.Invoke(lC, Reflection.BindingFlags.InvokeMethod Or _
                            Reflection.BindingFlags.ExactBinding, Nothing, lRP.Args, Nothing)
                        lOK = True
                    Catch ex As System.Reflection.TargetParameterCountException
                    End Try
                    If lOK = False Then
                        Try
                            lMI.Invoke(lC, Reflection.BindingFlags.InvokeMethod Or _
                                Reflection.BindingFlags.ExactBinding, Nothing, New Object() {}, Nothing)
                            lOK = True
                        Catch ex As System.Reflection.TargetParameterCountException
                        End Try

                    End If
                    ' TRY invoking  with nothing as sender  
                    If Not lOK Then
                        Try
                            lMI.Invoke(lC, Reflection.BindingFlags.InvokeMethod Or _
                                    Reflection.BindingFlags.ExactBinding, Nothing, New Object() {Nothing, Nothing}, Nothing)
                            lOK = True
                        Catch ex As System.Reflection.TargetParameterCountException
                        End Try
                    End If

                Case ReplayStep.RPTypes.PropertyChange
                    lPI = lC.GetType.GetProperty(lRP.MemberName, _
                    Reflection.BindingFlags.Instance Or _
                    Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or _
                    Reflection.BindingFlags.GetField Or Reflection.BindingFlags.SetField Or _
                    Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.OptionalParamBinding)
                    ' Parses the text back using the type name stored by RecordPropertyChangeInt:
                    ' "Int32" goes through Integer.Parse, "Boolean" through Boolean.Parse, and
                    ' anything else is assigned as the string.
                    Select Case lRP.ValueType
                        Case GetType(Integer).Name
                            lPI.SetValue(lC, Integer.Parse(lRP.Value), Nothing)
                        Case GetType(Boolean).Name
                            lPI.SetValue(lC, Boolean.Parse(lRP.Value), Nothing)
                        Case Else
                            lPI.SetValue(lC, lRP.Value, Nothing)
                    End Select
            End Select

        Next
        ' After a full loop lStep is iToStepNo + 1; after Exit For it equals the list count, so
        ' ReplayTo(9999) on 10 steps leaves 10.
        ReplayController.StepNo = lStep
    End Sub

    ''' <summary>
    ''' Flashes a TextBox or ButtonBase five times between light green and light pink, then restores
    ''' its back color. A failed cast throws and is caught, so at most one block runs for a given
    ''' control. Refresh, Update and DoEvents make each color visible despite the sleeps on this
    ''' thread, and the total wait is ten SmallSleepTime, the same as ReplayDelayWaitTime.
    ''' </summary>
    Private Shared Sub HighlightControl(ByVal iC As Control)

        Dim lDone As Boolean = False
        ' ******** Textbox ******
        Dim lBackColor As Color  ' <- original

        Try
            Dim iT As TextBox = CType(iC, TextBox)

            lBackColor = iT.BackColor

            For lSCtr As Integer = 1 To 5

                Threading.Thread.Sleep(SmallSleepTime)

                ' Transparency-relevant
                iT.BackColor = Color.LightGreen

                iT.Refresh()
                iT.Update()
                Application.DoEvents()
                Threading.Thread.Sleep(SmallSleepTime)
                ' Transparency-relevant
                iT.BackColor = Color.LightPink
                iT.Refresh()
                iT.Update()
                Application.DoEvents()
            Next

            ' Transparency-relevant
            iT.BackColor = lBackColor
            lDone = True
        Catch
        End Try
        ' ******** End Textbox ******

        ' ******** Button ******
        Dim lButtonBackColor As Color  ' <- original

        Try
            Dim iT As ButtonBase = CType(iC, ButtonBase)

            lButtonBackColor = iT.BackColor

            For lSCtr As Integer = 1 To 5

                Threading.Thread.Sleep(SmallSleepTime)

                ' Transparency-relevant
                iT.BackColor = Color.LightGreen

                iT.Refresh()
                iT.Update()
                Application.DoEvents()
                Threading.Thread.Sleep(SmallSleepTime)
                ' Transparency-relevant
                iT.BackColor = Color.LightPink
                iT.Refresh()
                iT.Update()
                Application.DoEvents()
            Next

            ' Transparency-relevant
            iT.BackColor = lButtonBackColor
            lDone = True
        Catch
        End Try
        If Not lDone Then
            ReplayDelayWaitTime()


        End If

    End Sub

    Public Shared Sub ReplayDelayWaitTime()
        ' Waits ten times SmallSleepTime: 500 ms at Normal, 2500 ms at Crawling and nothing at
        ' Quick.
        For lSCtr As Integer = 1 To 5
            Threading.Thread.Sleep(SmallSleepTime)
            Threading.Thread.Sleep(SmallSleepTime)
        Next
    End Sub

    Private Shared Function SmallSleepTime() As Integer
        ' Milliseconds for each sleep in a flash or delay; an unexpected speed value gives 0.
        Select Case ReplaySpeed
            Case EnumReplaySpeed.Quick
                Return 0
            Case EnumReplaySpeed.Fast
                Return 20
            Case EnumReplaySpeed.Normal
                Return 50
            Case EnumReplaySpeed.Slow
                Return 100
            Case EnumReplaySpeed.Crawling
                Return 250
            Case Else
                Return 0
        End Select
    End Function
#End Region

#Region "Pull and Push the steps"

    ' Serialize and save
    Public Shared Function SaveToFile(ByVal iFullFN As String, Optional ByVal iNTo As Integer = -1, _
    Optional ByRef eMsg As String = "") As Boolean
        ' Writes the list as XML, deleting any existing file first and ignoring errors from that.
        ' FileName, assembly info and save time are set on the live list even for a partial save.
        ' iNTo of -1 saves the whole list; any other value saves a new ReplayStepList built from
        ' the list and iNTo.
        Dim lx As New XmlSerializer(GetType(ReplayStepList))
        Dim eout As ReplayStepList
        Try
            File.Delete(iFullFN)
        Catch

        End Try
        sReplaySteps.FileName = iFullFN
        sReplaySteps.RecordingAssemblyInfo = BExTrace.GetEntryAssemblyInfoString
        sReplaySteps.DateTimeSave = DateTime.Now
        If iNTo <> -1 Then
            eout = New ReplayStepList(sReplaySteps, iNTo)
        Else
            eout = sReplaySteps
        End If

        Dim writer As New StreamWriter(iFullFN)
        ' The Finally closes the writer even when serialization throws; the exception then reaches
        ' the caller and eMsg is left unset.
        Try
            lx.Serialize(writer, eout)
        Finally
            writer.Close()
        End Try
        eMsg = "Replaylist saved to File " & iFullFN
        Return True
    End Function

    Public Shared Function LoadFromFile(ByVal iFullFN As String, ByRef eMsg As String) As Boolean
        Dim lx As XmlSerializer
        Dim lFS As FileStream
        ' A missing file returns False with a message and leaves the current list as it was.
        If Not File.Exists(iFullFN) Then
            eMsg = "File " & iFullFN & " not found "
            Return False
        End If
        Try

            lx = New XmlSerializer(GetType(ReplayStepList))
            lFS = New FileStream(iFullFN, FileMode.Open)
            Dim lNewRSL As ReplayStepList = CType(lx.Deserialize(lFS), ReplayStepList)
            ' The list is replaced only after deserialization succeeds, and the property setter
            ' resets StepNo to 0.
            sReplaySteps = lNewRSL
        Catch ex As Exception
            BExTrace.WriteException("Deserialization for " & iFullFN & " failed!", ex)
            eMsg = "File " & iFullFN & " could not be deserialized , bad format ? " & vbCrLf & "Deserialization for " & iFullFN & " failed!" & ex.Message
            Return False
        Finally
            ' lFS is Nothing when opening failed; the inner Try keeps the Close call from raising
            ' inside Finally.
            Try
                lFS.Close()
            Catch ex As Exception
            End Try
        End Try
        eMsg = "Replaylist loaded from File " & iFullFN
        Return True
    End Function
#End Region

End Class
