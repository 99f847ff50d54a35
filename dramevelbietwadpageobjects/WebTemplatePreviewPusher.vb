' Pushes preview updates from a background thread through shared members only. PreviewThreadStart
' starts a thread that runs PushPreview. PushPreview waits PreviewPusherDelayTimeMS and then calls
' DoPushPreview unless Enabled has been set to False. When DoPushPreview returns False, the loop
' pauses for a further 3000 ms.
Imports System.Threading

Public Class WebTemplatePreviewPusher

    Friend Shared fPreviewPushingThread As System.Threading.Thread

    ''' <summary>
    ''' PushPreview reads this value again before each sleep, so a new value takes effect after the
    ''' current wait ends.
    ''' </summary>
    Public Shared PreviewPusherDelayTimeMS As Integer = 60000

    Friend Shared fsPreviewLockObject As Object = New Object()
    Friend Shared fsPreviewCurrentBestXML As String

    Private Shared Splitter As WADSplitTemplate = New WADSplitTemplate()
    Private Shared msPending As Object = False
    Private Shared msLastPreviewXMLString As String = "INITIAL"

    'Events:
    Public Delegate Sub PreviewUpdateEventHandler(ByVal iURL As String, ByVal iTemplate As WebTemplate)
    Public Shared Event PreviewUpdate As PreviewUpdateEventHandler
    Private Shared msSuspend As Boolean = False

    ''' <summary>
    ''' Enabled is the inverse of msSuspend. Setting it to False skips DoPushPreview, but the thread
    ''' keeps sleeping and looping.
    ''' </summary>
    Public Shared Property Enabled() As Boolean
        Get
            Return Not msSuspend
        End Get
        Set(ByVal value As Boolean)
            msSuspend = Not value
        End Set
    End Property

    ' BugID:13602, Change 1: this sub should run in seperate thread
    Private Shared Sub PreviewThreadStart()

        ' Each call starts a new thread and overwrites the shared reference. Because the thread is
        ' a background thread, the process can exit without waiting for the endless loop.
        fPreviewPushingThread = New System.Threading.Thread(AddressOf PushPreview)
        ' kill it on termination of the application
        fPreviewPushingThread.IsBackground = True
        fPreviewPushingThread.Name = "PreviewPusher"

        fPreviewPushingThread.Start()
    End Sub
    'Delegate
    Private Shared Sub PushPreview()
        ' The loop has no exit. With the default delay and a False result, one cycle lasts 60000 +
        ' 3000 = 63000 ms.
        While True
            Thread.Sleep(PreviewPusherDelayTimeMS)
            If Not msSuspend Then 'F4765

                'Sub will return False, if vcontroller state is not preview state 
                If Not DoPushPreview() Then
                    Thread.Sleep(3000)
                End If
            End If
        End While
    End Sub

    Private Shared Function DoPushPreview() As Boolean
        msPending = True
        msPending = False
        Return False
    End Function

    Private Shared Function RefreshPreview() As Boolean
        Return False
    End Function
End Class
