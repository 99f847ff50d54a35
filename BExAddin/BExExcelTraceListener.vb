Imports System.IO
Imports System.Diagnostics


''' ---------------------------------------------------------------------------
''' <summary>
'''   Class to handle the TraceListener
''' </summary>
''' <remarks>
'''   Collaboration in BExConnect and BExExcelAddIn Component
''' </remarks>
''' ---------------------------------------------------------------------------
Friend NotInheritable Class BExExcelTraceListener

    ''' <summary>
    ''' Runs once before first use of the class, so the stored user setting is read only at
    ''' startup. Later changes go through TraceActive.
    ''' </summary>
    Shared Sub New()
        If BExUserSettings.TraceActive Then
            psTraceActive = True
        End If
    End Sub


    Private Shared psTraceActive As Boolean
    Friend Shared Property TraceActive() As Boolean
        Get
            Return psTraceActive
        End Get
        Set(ByVal Value As Boolean)
            psTraceActive = Value
        End Set
    End Property

    Private Const cTraceFileName As String = "BexAnalyzerTrace.txt"
    Private Const cTraceKey As String = "Trace\"
    ''' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   The Name and Path of the tracefile.<br/>
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' ----------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property TraceFileName() As String
        Get
            ' If TEMP is unset, this becomes "\BexAnalyzerTrace.txt" on the current drive.
            Return System.Environment.GetEnvironmentVariable("TEMP") & "\" & cTraceFileName
        End Get
    End Property
    ''' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   Starter for tracefile storage and displaying <br/>
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' ----------------------------------------------------------------------------------------------------
    Friend Shared Sub AddListener()
        Dim lTraceStart As Long
        lTraceStart = DateTime.Now.Ticks


        Dim lTraceFileName As String
        ' Must match TraceFileName, which DisplayTrace opens.
        lTraceFileName = System.Environment.GetEnvironmentVariable("TEMP") & "\" & cTraceFileName
        If TraceActive Then
            If File.Exists(lTraceFileName) Then
                ' The previous session's trace is discarded, so the file holds one run only.
                File.Delete(lTraceFileName)
            End If
            Try
                Trace.Listeners.Add(New TextWriterTraceListener(File.CreateText(lTraceFileName)))
                ' Ticks are 100 ns, so dividing by 1,000,000 gives tenths of a second. For
                ' example, 5,000,000 ticks (0.5 s) is written as 5.
                Trace.WriteLine("BExConnect.Trace3: " & ((DateTime.Now.Ticks - lTraceStart) / 1000000).ToString)
            Catch ex As Exception
                'EXODO #210461
                ' In some version of .Net Framework (1.1 after SP1 installation ) it could happen that the trace file 
                ' immediatly after creation but before any write appeards is locked and can be deleted. this leads to an exception 
                ' when calling CreateText. In this case we do not add a TraceListener.
                Trace.WriteLine("BExExcelTraceListener:AddListener - Could not create the trace file")
            End Try
        End If

        ' Written whether or not tracing is active. Without the file listener it reaches only
        ' the other registered listeners.
        Trace.WriteLine("BExExcelTraceListener.AddTraceListener: Added a tracelistener for Version: " & BExConnect.Version)
    End Sub

    Public Shared Sub DisplayTrace()
        If psTraceActive Then
            ' Wait is False, so this returns at once and the -1 timeout has no effect.
            Shell("notepad.exe " & TraceFileName, AppWinStyle.NormalFocus, False, -1)
        End If
    End Sub

    Friend Shared Sub SaveTraceSetting()
        ' Persisting the flag lets the next shared constructor start with the same setting.
        BExUserSettings.TraceActive = psTraceActive
    End Sub


End Class
