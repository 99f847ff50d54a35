' A placeholder control, NextPlace, and the DockControlWrapper that carries it, used to preview
' where a dragged window would dock and to withdraw that preview after a delay. NextPlace runs a
' timer that raises TempHide once per restart. TempDockControlWrapper undocks itself and re-raises
' the event, which SplitPanel hooks to HideMe. ResetTimer restarts the delay whenever the preview
' moves or stays in place.
Imports System.ComponentModel

Namespace BExDock
Partial Public Class NextPlace
    ''' <summary>
    ''' Display-timer ticks since the last ReStart, shown in Label1.
    ''' </summary>
    Private mTmcount As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Friend Event TempHide(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Restarts the hide delay, so each call pushes TempHide further out.
    ''' </summary>
    Public Sub ReStart()
        tmrValidTime.Start()
        Label1.Text = "Starting"
        mTmcount = 0
    End Sub
    Private Sub DisplayTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDisplayTime.Tick
        mTmcount += 1
        ' Tick count scaled by the interval, e.g. 5 ticks at 100 ms shows 5.
        Label1.Text = (mTmcount * tmrDisplayTime.Interval / 100).ToString
    End Sub

    Private Sub tmrValidTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrValidTime.Tick
        Me.Label1.Text = "Elapsed"
        ' The timer stops itself after raising, so TempHide fires once per ReStart.
        RaiseEvent TempHide(Me, Nothing)
        tmrValidTime.Stop()
    End Sub

    Public Sub TimerStop()
        Me.tmrValidTime.Stop()
    End Sub
End Class

Public Class TempDockControlWrapper
    Inherits DockControlWrapper
    Friend Event TempHide(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Sub New()
        ' The wrapper's control is a NextPlace, which the casts below rely on.
        MyBase.New(New NextPlace, "Next Location", Nothing)
        AddHandler CType(Me.mMyControl, NextPlace).TempHide, AddressOf Me.HandleTempHide
    End Sub

    ''' <summary>
    ''' Shadows the base Text so the caption also reaches the NextPlace control.
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            DirectCast(Me.mMyControl, NextPlace).Text = Value
        End Set
    End Property
    Public Sub ResetTimer()
        DirectCast(Me.mMyControl, NextPlace).ReStart()
    End Sub
    Public Sub StopTimer()
        DirectCast(Me.mMyControl, NextPlace).TimerStop()
    End Sub
    Public Sub HandleTempHide(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A disconnected wrapper has already been hidden, so a later tick is ignored instead of
        ' undocking again.
        If Me.IsDisconnected Then
            Exit Sub 'so that we avoid two hide events in a row
        End If
        Console.WriteLine("tempDCW HandleTempHide")
        UnDockYourSelf()
        RaiseEvent TempHide(Me, Nothing)
    End Sub

    Public Overrides Function GetDockState() As DockState
        Dim ds As DockState = MyBase.GetDockState()
        ' An untabbed Top or Left position is reported as SingleTL, which SplitPanel treats as
        ' already being in the leading pane.
        If Not ds.IsInTab AndAlso (ds.SubDockStyle = SubDockStyle.Top Or ds.SubDockStyle = SubDockStyle.Left) Then
            ds.SubDockStyle = SubDockStyle.SingleTL
        End If
        Return ds
    End Function

End Class
End Namespace
