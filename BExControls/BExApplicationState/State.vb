' Keeps an application-wide list of outstanding calls and shows or hides the workbench blocking
' view to match it. Busy, ServerCall, PartlyBlocked and BackgroundProcess each record the method
' name of their caller together with a type. Free removes the newest entry recorded under its own
' caller's name. The view appears once a BUSY or SERVER_CALL entry exists and goes away only when
' none remains, so each such call must later be paired with Free from a method of the same name.
Imports dramevel.bi.et.common.BExControls

Namespace BExApplicationState

#Region "Enumeration"
    Public Enum Type
        BUSY = 1
        FREE
        IN_BACKGROUND
        PARTLY_BLOCKED
        SERVER_CALL
    End Enum
    Public Enum [Call]
        MAINMENU = 1
        [EVENT]
        SERVICE
        BUTTON
        EXTERNAL
        DIALOG_MENU
        TOOLBAR
        CONTEXT_MENU
    End Enum
#End Region


    Public Class State
        Private Class CallInfo
            Private mMethodName As String
            Private mType As Type
            Private mCall As [Call]

            Public Sub New(ByVal lMethodName As String, ByVal lType As Type, ByVal lCall As [Call])
                mMethodName = lMethodName
                mType = lType
                mCall = lCall
            End Sub
            ''' <summary>
            ''' Matching is by bare method name, so same-named methods in different classes count as
            ''' one caller.
            ''' </summary>
            Public Function isCall(ByVal iMethodName As String) As Boolean
                If iMethodName = mMethodName Then
                    Return True
                End If
                Return False
            End Function
            Public ReadOnly Property Type() As Type
                Get
                    Return mType
                End Get
            End Property
            ''' <summary>
            ''' Only BUSY and SERVER_CALL block; PARTLY_BLOCKED, IN_BACKGROUND and FREE entries are
            ''' kept in the list without showing the view.
            ''' </summary>
            Public ReadOnly Property isBlocking() As Boolean
                Get
                    If Type = Type.BUSY Or Type = Type.SERVER_CALL Then
                        Return True
                    End If
                    Return False
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Shared across the whole application, holding CallInfo entries with the oldest first.
        ''' </summary>
        Shared mCalls As New ArrayList

        Shared Sub [Set](ByVal iType As Type)
            Select Case iType
                Case Type.FREE
                Case Type.BUSY
                Case Type.PARTLY_BLOCKED
                Case Type.IN_BACKGROUND
                Case Type.SERVER_CALL
            End Select
        End Sub

        Shared Function isBlocked() As Boolean
            Return BExControls.BExBlockingView.isShown
        End Function


        Shared Sub Busy(ByVal lCall As [Call])
            AddNewCall(Type.BUSY, lCall)
        End Sub
        Shared Sub Free()
            ReleaseCall()
        End Sub

        Shared Sub ServerCall()
            AddNewCall(Type.SERVER_CALL, [Call].EXTERNAL)
        End Sub
        Shared Sub PartlyBlocked(ByVal lCall As [Call])
            AddNewCall(Type.PARTLY_BLOCKED, lCall)
        End Sub

        Shared Sub BackgroundProcess(ByVal lCall As [Call])
            AddNewCall(Type.IN_BACKGROUND, lCall)
        End Sub

        ''' <summary>
        ''' The entry is added before the view is updated, so SetActualBlockingView sees it.
        ''' </summary>
        Private Shared Sub AddNewCall(ByVal iType As Type, ByVal lFunctionType As [Call])
            Dim lMethodName As String = GetCallingMethod()
            State.mCalls.Add(New CallInfo(lMethodName, iType, lFunctionType))
            SetActualBlockingView()
        End Sub

        Private Shared Sub ReleaseCall()
            Dim lMethodName As String = GetCallingMethod()
            ' An unmatched Free leaves both the list and the view unchanged and raises a trace
            ' failure.
            If DeleteLastMethod(lMethodName) Then
                ReleaseBlockingViewIfRequired()
            Else
                Diagnostics.Trace.Fail("no way")
            End If
        End Sub

        ''' <summary>
        ''' Removes only the newest match, so entries [A, B, A] with Free from A leave [A, B], and a
        ''' method that called Busy twice needs two Free calls.
        ''' </summary>
        Private Shared Function DeleteLastMethod(ByVal lMethodName As String) As Boolean
            For I As Integer = State.mCalls.Count - 1 To 0 Step -1
                Dim lCallInfo As CallInfo = State.mCalls.Item(I)
                If lCallInfo.isCall(lMethodName) Then
                    State.mCalls.RemoveAt(I)
                    Return True
                End If
            Next
            Return False
        End Function
        Private Shared Sub SetActualBlockingView()
            SyncLock mCalls
                For I As Integer = State.mCalls.Count - 1 To 0 Step -1
                    Dim lCallInfo As CallInfo = State.mCalls.Item(I)
                    ' ShowBlockingView rebuilds the splash form, so it is called only when the
                    ' view is not already up.
                    If lCallInfo.isBlocking Then
                        If Not BExBlockingView.isShown Then BExBlockingView.ShowBlockingView(BExApps.WebApplicationDesigner)
                        Return
                    End If
                Next
            End SyncLock
        End Sub

        Private Shared Sub ReleaseBlockingViewIfRequired()
            SyncLock mCalls
                For I As Integer = State.mCalls.Count - 1 To 0 Step -1
                    Dim lCallInfo As CallInfo = State.mCalls.Item(I)
                    ' After Busy from A and ServerCall from B, Free from B returns here because
                    ' A's BUSY entry still blocks, and the view stays.
                    If lCallInfo.isBlocking Then
                        Return
                    End If
                Next
                BExBlockingView.HideBlockingView()
            End SyncLock
        End Sub
        Private Shared Function GetCallingMethod() As String
            Dim lMethodName As String
            Dim lFrame As StackFrame
            Dim lStackTrace As New StackTrace
            lMethodName = "N/A"
            If lStackTrace.FrameCount >= 3 Then
                ' Frame 0 is this function, 1 is AddNewCall or ReleaseCall, 2 is the public State
                ' method and 3 is its caller, whose name is stored; "N/A" remains when fewer than
                ' three frames exist.
                lFrame = lStackTrace.GetFrame(3)
                lMethodName = lFrame.GetMethod.Name
            Else
                Diagnostics.Trace.Fail("not an option")
            End If
            Return lMethodName
        End Function
    End Class
End Namespace
