' Pages through the "Did you know" messages of one message class, taken from BExTextPool, either
' in its own form or in a BExDidYouKnowControl. The shared entry points build a processor from the
' class's message index list. Init then binds the buttons and a timer and shows the first message.
' GoNext draws unseen messages at random and appends them to a history list, so that back and
' forward replay that history. SetIndex turns the current history entry into texts and raises
' NewMessage. Init must run before Close, the button clicks or the timer, because those use
' mTimer.
Imports dramevel.bi.et.common.BExDidYouKnow.BExDidYouKnowProcessor
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.BExTextPool
Imports dramevel.bi.et.common.BExCAConstants
Imports System.Threading

Namespace BExDidYouKnow
    Public Class BExDidYouKnowProcessor
        'Translated from beWebDidYouKnow JS package

        Friend Const cTIPOFDAYHIDE As String = "TIPOFDAYHIDE"

        Private mMsgClass As String
        ''' <summary>
        ''' mIndex is a position in mSeenMsgNumbers, not in mAllMsgNumbers.
        ''' </summary>
        Private mIndex As Integer = -1
        'if mIndex = -1 then no message yet displayed

        'ArrayList of messagenumbers
        Private mAllMsgNumbers As ArrayList
        'ArrayList of messagenumbers that have been displayed
        Private mSeenMsgNumbers As ArrayList

        Dim mRandomGen As New Random

        ''' <summary>
        ''' Of these flags, RunForm tests only TIPOFDAY, TOPMOST and AMODAL, for example TIPOFDAY Or
        ''' TOPMOST = &amp;H9.
        ''' </summary>
        <Flags()>
        Public Enum EnumDidYouKnowStyle
            DEFAULTSTYLE = &H0
            TIPOFDAY = &H1
            AMODAL = &H2
            TOPMOST = &H8
            AUTONEXT = &H10
        End Enum
        ''' <summary>
        ''' An empty list or Nothing gives Nothing instead of a processor, so callers must allow for
        ''' a missing processor.
        ''' </summary>
        Private Shared Function createProcessor(ByVal iMsgClass As String) As BExDidYouKnowProcessor
            Dim dta As ArrayList = BExTextPool.getMessageIndexList(iMsgClass)
            If dta Is Nothing OrElse dta.Count = 0 Then
                Return Nothing
            Else
                Return New BExDidYouKnowProcessor(iMsgClass, dta)
            End If
        End Function
        Public Shared Sub RunForm(ByVal iStyle As EnumDidYouKnowStyle, ByVal iMsgClass As String)
            If (iStyle And EnumDidYouKnowStyle.TIPOFDAY) <> 0 Then
                ' The hide flag is read under the application's registry prefix and defaults to
                ' False, so the tip shows until the flag is set.
                If BExRegistryServices.RegistryGetBool(BExTrace.APPPrefix, cTIPOFDAYHIDE, False) Then
                    Return
                End If
            End If
            '
            Dim proc As BExDidYouKnowProcessor
            Dim form As FrmBExDidYouKnow
            '
            proc = createProcessor(iMsgClass)
            form = New FrmBExDidYouKnow(proc)
            If (iStyle And EnumDidYouKnowStyle.TOPMOST) <> 0 Then
                form.TopMost = True
            End If
            ' Modeless display returns at once and leaves the form alive. Modal display blocks
            ' until the form closes, then disposes it.
            If (iStyle And EnumDidYouKnowStyle.AMODAL) <> 0 Then
                form.Show()
            Else
                form.ShowDialog()
                form.Dispose()
            End If
        End Sub

        Public Shared Function getProcessor(ByVal iMsgClass As String) As BExDidYouKnowProcessor
            Return createProcessor(iMsgClass)
        End Function
        Public Shared Sub RunControl(ByVal iStyle As EnumDidYouKnowStyle, ByVal iMsgClass As String, ByVal iControl As BExDidYouKnowControl, Optional ByVal iProcessor As BExDidYouKnowProcessor = Nothing)

            Dim proc As BExDidYouKnowProcessor

            If iProcessor Is Nothing Then
                proc = createProcessor(iMsgClass)
            Else
                proc = iProcessor
            End If
            ' The WithEvents field is assigned before Init, so the NewMessage raised by Init's
            ' first GoNext already reaches the control's handler.
            iControl.mProcessor = proc
            iControl.Visible = True
            ' With no processor the control is still shown, but its texts stay empty.
            If proc Is Nothing Then
                Return
            End If
            '
            proc.Init(iControl.ParentForm, iControl.btnPrev, iControl.btnNext)
        End Sub
        Private Sub New(ByVal iMsgCLass As String, ByVal idta As ArrayList)
            MyBase.New()
            mMsgClass = iMsgCLass
            mAllMsgNumbers = idta
        End Sub
        ''' <summary>
        ''' Because these are WithEvents, assigning them in Init attaches the click handlers, and a
        ''' new assignment detaches the old buttons.
        ''' </summary>
        Private WithEvents btnPrevMessage As Button
        Private WithEvents btnNextMessage As Button

        Private WithEvents mTimer As System.Timers.Timer
        ''' <summary>
        ''' Seconds between automatic switches. It is read only in Init, so it must be changed
        ''' before Init to take effect.
        ''' </summary>
        Public SwitchTime As Integer = 20                    '20 seconds switch time
        ''' <summary>
        ''' Example with 3 messages: the first three calls each draw a new unseen message, giving
        ''' history lengths 1, 2 and 3. On the fourth call mIndex is 3, all messages are seen, so
        ''' mIndex wraps to 0. After a step back, mIndex is below the history length and the call
        ''' replays history without a draw.
        ''' </summary>
        Private Sub GoNext()
            mIndex += 1
            'ensure mSeenMsgNumbers defined
            If mSeenMsgNumbers Is Nothing Then
                mSeenMsgNumbers = New ArrayList
            End If
            If mAllMsgNumbers Is Nothing Then Exit Sub
            If mAllMsgNumbers.Count = 0 Then
                Exit Sub
            End If
            ' get next index
            If mIndex >= mSeenMsgNumbers.Count Then
                If mSeenMsgNumbers.Count < mAllMsgNumbers.Count Then
                    getNextRandom()
                Else
                    mIndex = 0
                End If
            End If
            SetIndex()
        End Sub
        ''' <summary>
        ''' Example: 5 messages, seen {1,3}. randUpper is 2 unseen... rather 3 unseen, and
        ''' Next(0,3)+1 gives 1 to 3. With 2, tel 0 counts down to 1, tel 1 is skipped as seen, tel
        ''' 2 reaches 0, so position 2 is appended.
        ''' </summary>
        Private Sub getNextRandom()
            Dim li1, randUpper, tel As Integer
            Dim rand As New Random

            randUpper = mAllMsgNumbers.Count - mSeenMsgNumbers.Count
            'from 1 to n of the messages not yet seen
            li1 = mRandomGen.Next(0, randUpper) + 1
            'count down over the messages not yet seen
            For tel = 0 To mAllMsgNumbers.Count - 1
                ' The history stores positions in mAllMsgNumbers, not the message numbers
                ' themselves.
                If mSeenMsgNumbers.IndexOf(tel) = -1 Then    'if not seen then count it
                    li1 -= 1
                End If
                If li1 = 0 Then                            'found it
                    Exit For
                End If
            Next
            ' A For loop that runs to its end leaves tel at Count, meaning nothing was found to
            ' append.
            If tel = mAllMsgNumbers.Count Then Exit Sub
            mSeenMsgNumbers.Add(tel)
        End Sub
        Private Sub SetIndex()
            ' set it in the call
            If mIndex >= mSeenMsgNumbers.Count Then
                mIndex = 0
            End If
            ' Two-step lookup: the history entry at mIndex gives a position, and that position
            ' gives the message number, for example history(1) = 2 gives mAllMsgNumbers(2).
            Dim li As Integer = CType(mAllMsgNumbers.Item(CType(mSeenMsgNumbers.Item(mIndex), Integer)), Integer)
            Dim lDocuExists As Boolean
            Dim l_short_string As String = BExTextPool.BWMessage(mMsgClass, li, "--", lDocuExists, Nothing)

            Dim l_subject As String = BExTextPool.BWTextReport("RSWADWADTEXTS", "I30", "Did you know:") & " " & l_short_string
            Dim l_long_string As String = BExTextPool.BWTextLong(BExTextPool.EnumMessageType.longtext, mMsgClass, li, l_short_string, Nothing)
            ' The argument order follows the constructor (title, message, long title), so the
            ' subject lands in fLongTitle.
            RaiseEvent NewMessage(Me, New BExDidYouKnowEventArgs(l_short_string, l_long_string, l_subject))
            SetButtons()
        End Sub
        Private Sub mTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mTimer.Elapsed
            GoNext()
        End Sub
        ''' <summary>
        ''' This only enables buttons. Previous stays disabled from Init until the first move past
        ''' the first history entry.
        ''' </summary>
        Private Sub SetButtons()
            If mIndex > 0 Then
                If Not btnPrevMessage Is Nothing Then btnPrevMessage.Enabled = True
            End If
            If mIndex < mAllMsgNumbers.Count Then
                If Not btnNextMessage Is Nothing Then btnNextMessage.Enabled = True
            End If
        End Sub
        Private Sub btnNextMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextMessage.Click
            ' A manual step stops automatic switching, and only Init starts the timer again.
            mTimer.Stop()
            GoNext()
        End Sub
        ''' <summary>
        ''' Stops and disposes the timer created by Init, so it must follow Init.
        ''' </summary>
        Friend Sub Close()
            mTimer.Stop()
            mTimer.Dispose()
        End Sub

        Friend Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevMessage.Click
            mTimer.Stop()
            mIndex -= 1
            If mIndex < 0 Then
                ' Stepping back from the first entry wraps to the newest one in the history.
                mIndex = mSeenMsgNumbers.Count - 1
            End If
            ' With an empty history, Count - 1 is -1, so this clamps the index to 0.
            If mIndex < 0 Then mIndex = 0
            SetIndex()
        End Sub
        Friend Sub Init(ByVal iForm As System.Windows.Forms.Form, ByVal ibtnPrev As Button, ByVal ibtnNext As Button)
            ' Disposing the previous timer keeps a second Init from leaving an old timer firing.
            If mTimer IsNot Nothing Then mTimer.Dispose()
            mTimer = New System.Timers.Timer
            Me.btnNextMessage = ibtnNext
            Me.btnPrevMessage = ibtnPrev
            btnPrevMessage.Enabled = False
            '
            mTimer.BeginInit()
            mTimer.Enabled = False
            mTimer.Interval = 5000
            ' The form as SynchronizingObject makes Elapsed run on the form's thread, so the
            ' handlers that update controls run there.
            mTimer.SynchronizingObject = iForm
            mTimer.EndInit()
            ' Example: SwitchTime 20 gives an interval of 20000 ms.
            mTimer.Interval = SwitchTime * 1000
            ' The first message shows at once rather than after the first interval.
            GoNext()
            mTimer.Start()
        End Sub
        Friend Event NewMessage(ByVal Sender As Object, ByVal eArgs As BExDidYouKnowEventArgs)
        ''' <summary>
        ''' fTitle holds the short text, fMessage the long text and fLongTitle the prefixed subject.
        ''' </summary>
        Friend Class BExDidYouKnowEventArgs
            Friend fTitle As String
            Friend fLongTitle As String
            Friend fMessage As String
            Friend Sub New(ByVal iTitle As String, ByVal iMessage As String, ByVal iLongTitle As String)
                fTitle = iTitle
                fMessage = iMessage
                fLongTitle = iLongTitle
            End Sub
        End Class
    End Class

End Namespace
