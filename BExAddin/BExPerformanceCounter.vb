' Publishes timing totals and call counts for add-in operations through Windows performance
' counters in the BExADDIN category. InstallCounters creates or recreates that category. The
' shared constructor then binds one writable counter to each name, but only if the category
' already existed when the class was first used. The Increase methods are the only writers. Each
' one adds one to an operation's count and adds the caller's ticks, divided by one million, to its
' tick total. They do nothing while their counters are Nothing.
Option Strict On

Imports System.Net
Imports System.Diagnostics

Friend NotInheritable Class BExPerformanceCounter
#Region "Variables"

    ''' <summary>
    ''' These are shared counter handles: one Count/Ticks pair for each measured operation, plus a
    ''' separate rows counter for FormatRanges. Each one stays Nothing when the category did not
    ''' exist at type load, and every increase method tests for that.
    ''' </summary>
    Private Shared psLogOnTicks As PerformanceCounter
    Private Shared psLogOnCount As PerformanceCounter
    Private Shared psRenderGridTicks As PerformanceCounter
    Private Shared psRenderGridCount As PerformanceCounter
    Private Shared psRenderEditableGridTicks As PerformanceCounter
    Private Shared psRenderEditableGridCount As PerformanceCounter
    Private Shared psSaveWorkbookTicks As PerformanceCounter
    Private Shared psSaveWorkbookCount As PerformanceCounter
    Private Shared psOpenQueryTicks As PerformanceCounter
    Private Shared psOpenQueryCount As PerformanceCounter
    Private Shared psFormatRangesTicks As PerformanceCounter
    Private Shared psFormatRangesCount As PerformanceCounter
    Private Shared psFormatRangesRows As PerformanceCounter
    Private Shared psHierarchyShapesCount As PerformanceCounter
    Private Shared psHierarchyShapesTicks As PerformanceCounter
    Private Shared psRenderIndentCount As PerformanceCounter
    Private Shared psRenderIndentTicks As PerformanceCounter

#End Region


    ''' <summary>
    ''' Any existing category is deleted before it is created again, so all earlier definitions and
    ''' totals are lost. All 17 counters are NumberOfItems32, which show a raw running total, so a
    ''' tick counter holds the sum over all calls, not a rate. Calling this method loads the class,
    ''' so the shared constructor has already run; counters created here are bound only when the
    ''' class is loaded in a later process or application domain.
    ''' </summary>
    Friend Shared Sub InstallCounters()
        Dim lCategoryCollection As New CounterCreationDataCollection()
        Try
            If PerformanceCounterCategory.Exists("BExADDIN") Then
                PerformanceCounterCategory.Delete("BExADDIN")

            End If
            ' Each counter name here must match exactly the name passed to InitializeCounter in
            ' the shared constructor.
            lCategoryCollection.Add(New CounterCreationData("LogOnTicks", _
                                          "Counts ticks of one logon.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("LogOnCount", _
                                        "Counts number of logons.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("HierarchyShapesTicks", _
                                          "Counts number of ticks while drawing a shape.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("HierarchyShapesCount", _
                                        "Counts number of hierarchy shapes.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderGridTicks", _
                                          "Counts ticks of one logon.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderGridCount", _
                                        "Counts number of logons.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderEditableGridTicks", _
                                          "Counts ticks of rendering an editable grid.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderEditableGridCount", _
                                        "Counts number of creating an editable grid.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("OpenQueryTicks", _
                                          "Counts ticks of one logon.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("OpenQueryCount", _
                                        "Counts number of logons.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("SaveWorkbookTicks", _
                                          "Counts ticks of one logon.", _
                                          PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("SaveWorkbookCount", _
                                        "Counts number of logons.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderIndentTicks", _
                                  "Counts ticks of an indent.", _
                                  PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("RenderIndentCount", _
                                        "Counts number of an indent.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("FormatRangesTicks", _
                                  "Counts ticks of creating one data grid of the resultset.", _
                                  PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("FormatRangesRows", _
                                        "Counts number of rows of the data grid.", _
                                        PerformanceCounterType.NumberOfItems32))
            lCategoryCollection.Add(New CounterCreationData("FormatRangesCount", _
                                        "Counts number of grid rows.", _
                                        PerformanceCounterType.NumberOfItems32))

            ' Create registers the category and every counter collected above in one step, since
            ' counters cannot be added to an existing category afterwards.
            PerformanceCounterCategory.Create("BExADDIN", "Counters for performance measurement of the BExAnalyzer", lCategoryCollection)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' This runs once, before the first use of any shared member, and binds every field. If the
    ''' category is absent, all fields stay Nothing and nothing is measured. If an exception occurs,
    ''' it goes to RaiseXMessage and the fields not yet reached stay Nothing.
    ''' </summary>
    Shared Sub New()
        Try
            InitializeCounter(psLogOnCount, "LogOnCount")
            InitializeCounter(psLogOnTicks, "LogOnTicks")

            InitializeCounter(psRenderGridCount, "RenderGridCount")
            InitializeCounter(psRenderGridTicks, "RenderGridTicks")
            InitializeCounter(psRenderEditableGridCount, "RenderEditableGridCount")
            InitializeCounter(psRenderEditableGridTicks, "RenderEditableGridTicks")

            InitializeCounter(psSaveWorkbookCount, "SaveWorkbookCount")
            InitializeCounter(psSaveWorkbookTicks, "SaveWorkbookTicks")
            InitializeCounter(psOpenQueryCount, "OpenQueryCount")
            InitializeCounter(psOpenQueryTicks, "OpenQueryTicks")

            InitializeCounter(psFormatRangesCount, "FormatRangesCount")
            InitializeCounter(psFormatRangesTicks, "FormatRangesTicks")
            InitializeCounter(psFormatRangesRows, "FormatRangesRows")

            InitializeCounter(psHierarchyShapesCount, "HierarchyShapesCount")
            InitializeCounter(psHierarchyShapesTicks, "HierarchyShapesTicks")

            InitializeCounter(psRenderIndentCount, "RenderIndentCount")
            InitializeCounter(psRenderIndentTicks, "RenderIndentTicks")
        Catch ex As Exception
           BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets the shared constructor pass its fields in directly, so they receive the new
    ''' instance. The instance is opened writable (readOnly False), which Increment and RawValue
    ''' need. Setting RawValue to 0 clears the stored total each time the class loads, so readings
    ''' cover only the time since the last load.
    ''' </summary>
    Friend Shared Sub InitializeCounter(ByRef eCounter As PerformanceCounter, ByVal iName As String)
        If PerformanceCounterCategory.Exists("BExADDIN") Then
            eCounter = New PerformanceCounter("BExADDIN", iName, False)
            eCounter.RawValue = 0
            eCounter.MachineName = Dns.GetHostName()
        End If
    End Sub

    ''' <summary>
    ''' The count rises by one and the ticks by the given amount, so ticks divided by count gives
    ''' the average per call. For example, three calls passing 4, 5 and 6 leave count 3 and ticks
    ''' 15, an average of 5.
    ''' </summary>
    Private Shared Sub IncreaseCounterPair(ByVal iCount As PerformanceCounter, ByVal iTick As PerformanceCounter, ByVal iTicks As Long)
        ' Until the installer has created the category the counters stay Nothing and nothing is counted.
        If iCount Is Nothing OrElse iTick Is Nothing Then Return
        iCount.Increment()
        iTick.IncrementBy(iTicks)

    End Sub


#Region "Methods"
    ''' <summary>
    ''' Callers pass raw ticks, which are divided by one million; CLng rounds the Double result to
    ''' the nearest whole number, with ties going to even. So 2,500,000 adds 2, 3,500,000 adds 4,
    ''' and anything up to 500,000 adds 0 while the call is still counted.
    ''' </summary>
    Friend Shared Sub IncreaseFormatRanges(ByVal iTicks As Long)
        IncreaseCounterPair(psFormatRangesCount, psFormatRangesTicks, CLng(iTicks / 1000000))
    End Sub
    ''' <summary>
    ''' Raises only the rows counter by one, independently of IncreaseFormatRanges. It checks for
    ''' Nothing itself because it does not go through IncreaseCounterPair.
    ''' </summary>
    Friend Shared Sub IncreaseFormatRangesRow()
        If psFormatRangesRows IsNot Nothing Then psFormatRangesRows.Increment()
    End Sub

    ''' <summary>
    ''' Uses the same scheme as IncreaseFormatRanges, here for hierarchy shapes; the methods below
    ''' differ only in the pair of counters they feed.
    ''' </summary>
    Friend Shared Sub IncreaseHierarchyShapes(ByVal iTicks As Long)
        IncreaseCounterPair(psHierarchyShapesCount, psHierarchyShapesTicks, CLng(iTicks / 1000000))
    End Sub
    Friend Shared Sub IncreaseLogOn(ByVal iTicks As Long)
        IncreaseCounterPair(psLogOnCount, psLogOnTicks, CLng(iTicks / 1000000))
    End Sub

    Friend Shared Sub IncreaseOpenQuery(ByVal iTicks As Long)
        IncreaseCounterPair(psOpenQueryCount, psOpenQueryTicks, CLng(iTicks / 1000000))
    End Sub
    Friend Shared Sub IncreaseRenderGrid(ByVal iTicks As Long)
        IncreaseCounterPair(psRenderGridCount, psRenderGridTicks, CLng(iTicks / 1000000))
    End Sub
    Friend Shared Sub IncreaseRenderEditableGrid(ByVal iTicks As Long)
        IncreaseCounterPair(psRenderEditableGridCount, psRenderEditableGridTicks, CLng(iTicks / 1000000))
    End Sub
    Friend Shared Sub IncreaseRenderIndent(ByVal iTicks As Long)
        IncreaseCounterPair(psRenderIndentCount, psRenderIndentTicks, CLng(iTicks / 1000000))
    End Sub
    Friend Shared Sub IncreaseSaveWorkbook(ByVal iTicks As Long)
        IncreaseCounterPair(psSaveWorkbookCount, psSaveWorkbookTicks, CLng(iTicks / 1000000))
    End Sub

#End Region

    End Class
