' A dialog that wraps any control. Setting HostedControl removes the previous control and adds the
' new one docked to fill, and ShowDialog brings it to the front before showing the form modally.
' OK sets DialogResult to OK before closing.
Partial Friend Class QDfHostControl
    Inherits QDfForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


    Private mHostedControl As System.Windows.Forms.Control

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property HostedControl() As System.Windows.Forms.Control
        Get
            ' If the control was removed from Controls elsewhere, the stale reference is cleared
            ' and Nothing is returned.
            If Me.Controls.Contains(mHostedControl) = False Then mHostedControl = Nothing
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

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ' Windows Forms docks the frontmost control last, so bringing the Fill control forward
        ' makes it take the space left by the other docked controls.
        mHostedControl.BringToFront()
        Return MyBase.ShowDialog()
    End Function

    Private Sub oButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oButtonOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub oButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oButtonCancel.Click
        Me.Close()
    End Sub
End Class
