' Feeds a set of Windows performance counters for back-end calls, serialization, deserialization
' and grid creation. The shared constructor opens each counter once, and only if the counter
' category is already installed; otherwise the fields stay Nothing and the Increase methods leave
' the counters alone. Tick figures pass through ScaleTicks, which divides by a million and carries
' the part below a million in a per-counter remainder under one lock. IncreaseCounterPair then
' adds one to the call count and adds the scaled ticks. InstallCounters recreates the category,
' but its counters take effect only in a later process, because the shared constructor has already
' run before it and is not repeated.
Imports System.IO
Imports System.Resources

Friend NotInheritable Class BExPerformanceCounter

    ''' <summary>
    ''' These stay Nothing when the category was missing at type initialization, and the Increase
    ''' methods test for Nothing instead of failing.
    ''' </summary>
    Private Shared psBackEndCallTicks As System.Diagnostics.PerformanceCounter
    Private Shared psBackEndCallCount As System.Diagnostics.PerformanceCounter
    Private Shared psSerializeTicks As System.Diagnostics.PerformanceCounter
    Private Shared psSerializeCount As System.Diagnostics.PerformanceCounter
    Private Shared psDeserializeTicks As System.Diagnostics.PerformanceCounter
    Private Shared psDeserializeCount As System.Diagnostics.PerformanceCounter
    Private Shared psGridCreateNumber As System.Diagnostics.PerformanceCounter
    Private Shared psGridCreateTicks As System.Diagnostics.PerformanceCounter
    Private Shared psGridCreateRows As System.Diagnostics.PerformanceCounter
    ''' <summary>
    ''' Each tick counter has its own carry of ticks below one million between calls. These fields
    ''' are changed only inside ScaleTicks under psRemainderLock, because a read-modify-write on a
    ''' shared Long is not atomic.
    ''' </summary>
    Private Shared psBackEndCallRemainder As Long
    Private Shared psSerializeRemainder As Long
    Private Shared psDeserializeRemainder As Long
    Private Shared psGridCreateRemainder As Long
    Private Shared ReadOnly psRemainderLock As New Object()

    ''' <summary>
    ''' Takes the field ByRef so it can assign the shared counter directly. The counter is opened
    ''' writable (readOnly False) and its raw value is set to 0, so every process start resets the
    ''' figures already in that counter on this machine.
    ''' </summary>
    Friend Shared Sub InitializeCounter(ByRef eCounter As System.Diagnostics.PerformanceCounter, ByVal iName As String)

        If PerformanceCounterCategory.Exists("BExAPI") Then
            eCounter = New PerformanceCounter("BExAPI", iName, False)
            eCounter.RawValue = 0
            eCounter.MachineName = Process.GetCurrentProcess().MachineName
        End If

    End Sub

    ''' <summary>
    ''' Runs once, before the first use of any shared member. A failure goes to RaiseXMessage, which
    ''' ends the process for most exceptions. Counters opened before the failing one stay opened.
    ''' </summary>
    Shared Sub New()
        Try
            ' These names must match the CounterCreationData names in InstallCounters. Otherwise
            ' opening or resetting the counter fails and control jumps to the Catch, leaving the
            ' later counters unopened.
            InitializeCounter(psBackEndCallCount, "BackEndCallsCount")
            InitializeCounter(psBackEndCallTicks, "BackEndCallsTicks")
            InitializeCounter(psSerializeCount, "SerializeCount")
            InitializeCounter(psSerializeTicks, "SerializeTicks")
            InitializeCounter(psDeserializeCount, "DeserializeCount")
            InitializeCounter(psDeserializeTicks, "DeserializeTicks")
            InitializeCounter(psGridCreateNumber, "CreateGridCount")
            InitializeCounter(psGridCreateTicks, "CreateGridTicks")
            InitializeCounter(psGridCreateRows, "CreateGridRows")
        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)
        End Try
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Increases the counters for a back end call
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub IncreaseBackEndCall(ByVal iTicks As Long)
        ' The ticks are counted in whole millions; the part below a million carries over to the
        ' next call, so the summed figure keeps the total time.
        IncreaseCounterPair(psBackEndCallCount, psBackEndCallTicks, ScaleTicks(psBackEndCallRemainder, iTicks))
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Increases both iCount and iTicks
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Private Shared Sub IncreaseCounterPair(ByVal iCount As PerformanceCounter, ByVal iTick As PerformanceCounter, ByVal iTicks As Long)
        ' When the count counter is missing, the tick counter is not touched either.
        If iCount Is Nothing Then Exit Sub
        iCount.Increment()
        If iTick Is Nothing Then Exit Sub
        iTick.IncrementBy(iTicks)
    End Sub


    ''' <summary>
    ''' Adds iTicks to the carried remainder, returns the whole millions and keeps the rest.
    ''' Example: a remainder of 400000 plus iTicks of 2700000 gives 3100000, so the function returns
    ''' 3 and carries 100000. A following call with 950000 gives 1050000, returns 1 and carries
    ''' 50000. A return of 0 still adds one to the count counter.
    ''' </summary>
    Private Shared Function ScaleTicks(ByRef ioRemainder As Long, ByVal iTicks As Long) As Long
        SyncLock psRemainderLock
            ioRemainder += iTicks
            ' The \ operator is integer division. Assigning to the function name sets the return
            ' value, which the next line reuses to strip the whole millions from the remainder.
            ScaleTicks = ioRemainder \ 1000000
            ioRemainder -= ScaleTicks * 1000000
        End SyncLock
    End Function


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     increases the counters for a deserialization
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub IncreaseDeSerialize(ByVal iTicks As Long)
        IncreaseCounterPair(psDeserializeCount, psDeserializeTicks, ScaleTicks(psDeserializeRemainder, iTicks))
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     increase the counter for creating a data grid
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub IncreaseGridCreate(ByVal iTicks As Long)
        IncreaseCounterPair(psGridCreateNumber, psGridCreateTicks, ScaleTicks(psGridCreateRemainder, iTicks))
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     increase the number of rows displayed in a grid
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub IncreaseGridCreateRows()
        ' Adds one per call and takes no tick figure, so callers report rows one at a time.
        If psGridCreateRows Is Nothing Then Exit Sub
        psGridCreateRows.Increment()
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Increases the counter for a serialization
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub IncreaseSerialize(ByVal iTicks As Long)
        IncreaseCounterPair(psSerializeCount, psSerializeTicks, ScaleTicks(psSerializeRemainder, iTicks))
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Installs all Performance Counters
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub InstallCounters()
        ' Deleting first replaces any existing category, dropping its counters and their values.
        ' Create then registers all nine counters as NumberOfItems64, a plain 64-bit total, which
        ' holds both the counts and the summed tick figures.
        Dim lCCDC As New System.Diagnostics.CounterCreationDataCollection()
        Try
            If PerformanceCounterCategory.Exists("BExAPI") Then PerformanceCounterCategory.Delete("BExAPI")

            lCCDC.Add(New CounterCreationData("BackEndCallsTicks", "Counts ticks of one rfc call.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("BackEndCallsCount", "Counts number of rfc calls.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("DeserializeTicks", "Counts ticks of one deserialization.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("DeserializeCount", "Counts number of deserializations.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("SerializeTicks", "Counts ticks of one serialization.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("SerializeCount", "Counts number of serializations.", PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("CreateGridTicks", "Counts ticks of creating one data grid of the resultset.", System.Diagnostics.PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("CreateGridRows", "Counts number of rows of the data grid.", System.Diagnostics.PerformanceCounterType.NumberOfItems64))
            lCCDC.Add(New CounterCreationData("CreateGridCount", "Counts number of grid rows.", System.Diagnostics.PerformanceCounterType.NumberOfItems64))

            PerformanceCounterCategory.Create("BExAPI", "Counters for performance measurement of the BExAnalyzer", lCCDC)

        Catch lException As Exception
            Throw lException
        End Try
    End Sub

End Class
