' Hosts at most one child control, docked to fill this control, and swaps it in and out of the
' Controls collection whenever HostedControl is set.
Option Explicit On

Partial Friend Class QDuHostControl

    Private mHostedControl As Control

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property HostedControl() As System.Windows.Forms.Control
        Get
            ' If the child was removed from Controls by other code, the stale reference is
            ' dropped, so the getter returns Nothing instead of a detached control.
            If Not Me.Controls.Contains(mHostedControl) Then mHostedControl = Nothing
            Return mHostedControl
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            If Not mHostedControl Is Nothing Then Me.Controls.Remove(mHostedControl)
            mHostedControl = Value
            If Not mHostedControl Is Nothing Then
                Me.Controls.Add(mHostedControl)
                mHostedControl.Dock = DockStyle.Fill
            End If
        End Set
    End Property

End Class
