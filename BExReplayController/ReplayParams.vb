Public Class ReplayStepList
    Public DateTimeSave As Date
    Public FileName As String
    Public RecordingAssemblyInfo As String
    Public fReplayStep As ReplayStep
    Public ReplaySteps As New ArrayList

    Sub New()
        'As this is an Object of Type ArrayList, when we implement ListObject in each Module,
        'we must call processListStatement.... Currently No Actions.
    End Sub

    ''' <summary>
    ''' Copies only the first iNTo steps: zero or less gives an empty list, and more than the source
    ''' holds throws. The same ReplayStep objects are shared, and fReplayStep is not copied.
    ''' </summary>
    Sub New(ByVal iReplayStepList As ReplayStepList, ByVal iNTo As Integer)
        FileName = iReplayStepList.FileName
        DateTimeSave = iReplayStepList.DateTimeSave
        RecordingAssemblyInfo = iReplayStepList.RecordingAssemblyInfo
        For i As Integer = 0 To iNTo - 1
            ReplaySteps.Add(iReplayStepList.ReplaySteps.Item(i))
        Next i
    End Sub
End Class

Public Class ReplayStep
    Public CreateTime As DateTime

    Public DisplayString As String = ""

    ' Fields used for replaying:
    Public ControlPath As String = ""
    Public HighLightControlPath As String = ""
    Public MemberName As String = ""
    Public Value As String = ""
    Public ValueType As String = ""
    Public Args As Object()

    Public StepType As RPTypes = RPTypes.Method

    Enum RPTypes
        Method
        PropertyChange
        ByPass
    End Enum

    Sub New()
        init()
    End Sub

    ''' <summary>
    ''' Calling init again restamps CreateTime with the current local time.
    ''' </summary>
    Public Sub init()
        CreateTime = DateTime.Now
    End Sub

End Class
