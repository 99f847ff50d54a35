' Builds a window with the tip control filling the top and a bottom strip that holds a hide
' checkbox and a Close button. The tips are loaded into the control by
' BExDidYouKnowProcessor.RunControl when the form loads. When the form closes, it closes the
' processor and writes the checkbox state to the registry, so the value read at construction is
' the one saved by the previous close.
Namespace BExDidYouKnow

    ''' <summary>
    ''' Window of BExDidYouKnowProcessor.RunForm: the messages of a processor in a
    ''' BExDidYouKnowControl, and the choice to hide the tip of the day from now on.
    ''' </summary>
    Friend Class FrmBExDidYouKnow
        Inherits Form

        Private mProcessor As BExDidYouKnowProcessor
        Friend ctlDidYouKnow As New BExDidYouKnowControl
        Friend chkHide As New CheckBox
        Friend WithEvents btnClose As New Button

        Friend Sub New(ByVal iProcessor As BExDidYouKnowProcessor)
            MyBase.New()
            mProcessor = iProcessor
            Text = dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSWADWADTEXTS", "I30", "Did you know:")
            ClientSize = New Size(400, 240)
            ctlDidYouKnow.Dock = DockStyle.Fill
            chkHide.Text = "Do not show tips at startup"
            ' Starts from the stored setting; when none exists the default False leaves tips
            ' shown.
            chkHide.Checked = BExRegistryServices.RegistryGetBool(BExTrace.APPPrefix, BExDidYouKnowProcessor.cTIPOFDAYHIDE, False)
            chkHide.Dock = DockStyle.Fill
            btnClose.Text = "Close"
            btnClose.Dock = DockStyle.Right
            Dim lBottom As New Panel
            lBottom.Dock = DockStyle.Bottom
            lBottom.Height = 28
            lBottom.Controls.AddRange(New Control() {chkHide, btnClose})
            ' The Fill control is added before the bottom panel, so it is docked last and takes
            ' only the space the panel leaves.
            Controls.AddRange(New Control() {ctlDidYouKnow, lBottom})
            ' Esc clicks btnClose, so it closes the form through the same Click handler.
            CancelButton = btnClose
        End Sub

        Private Sub FrmBExDidYouKnow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            If Not mProcessor Is Nothing Then
                ' Without a processor nothing is loaded into the control.
                BExDidYouKnowProcessor.RunControl(BExDidYouKnowProcessor.EnumDidYouKnowStyle.DEFAULTSTYLE, "", ctlDidYouKnow, mProcessor)
            End If
        End Sub

        Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
            Close()
        End Sub

        Private Sub FrmBExDidYouKnow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
            ' FormClosed fires for the button, Esc and the window's close box alike, so on each of
            ' these paths the processor is closed and the setting saved.
            If Not mProcessor Is Nothing Then mProcessor.Close()
            BExRegistryServices.RegistrySetBool(BExTrace.APPPrefix, BExDidYouKnowProcessor.cTIPOFDAYHIDE, chkHide.Checked)
        End Sub

    End Class

End Namespace
