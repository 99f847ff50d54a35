' Lays out a title label, a read-only message box and a previous/next button strip in code, then
' waits for a processor to feed it. RunControl assigns mProcessor, which hooks the NewMessage
' handler, and hands btnPrev and btnNext to the processor, which then handles their clicks and
' enables them.
Namespace BExDidYouKnow

    ''' <summary>
    ''' Shows the current "Did you know" message of its processor, with buttons for the previous and
    ''' the next message. BExDidYouKnowProcessor.RunControl connects a processor to it.
    ''' </summary>
    Public Class BExDidYouKnowControl
        Inherits UserControl

        Friend WithEvents mProcessor As BExDidYouKnowProcessor
        Friend lblTitle As New Label
        Friend txtMessage As New TextBox
        Friend btnPrev As New Button
        Friend btnNext As New Button

        Public Sub New()
            MyBase.New()
            Dim lButtons As New FlowLayoutPanel
            lblTitle.Name = "lblTitle"
            txtMessage.Name = "txtMessage"
            lblTitle.Dock = DockStyle.Top
            lblTitle.Font = New Font(Font, FontStyle.Bold)
            txtMessage.Dock = DockStyle.Fill
            txtMessage.Multiline = True
            txtMessage.ReadOnly = True
            txtMessage.ScrollBars = ScrollBars.Vertical
            btnPrev.Text = "<"
            btnNext.Text = ">"
            lButtons.Dock = DockStyle.Bottom
            lButtons.Height = 30
            ' Right-to-left flow puts btnNext, added first, at the far right, with btnPrev to its
            ' left.
            lButtons.FlowDirection = FlowDirection.RightToLeft
            lButtons.Controls.AddRange(New Control() {btnNext, btnPrev})
            ' Docking is laid out from the highest child index down, so the title (Top) and the
            ' button strip (Bottom) take their space first and txtMessage fills what remains.
            Controls.AddRange(New Control() {txtMessage, lButtons, lblTitle})
        End Sub

        ''' <summary>
        ''' fLongTitle carries the prefixed subject line and fMessage the long text.
        ''' </summary>
        Private Sub mProcessor_NewMessage(ByVal Sender As Object, ByVal eArgs As BExDidYouKnowProcessor.BExDidYouKnowEventArgs) Handles mProcessor.NewMessage
            lblTitle.Text = eArgs.fLongTitle
            txtMessage.Text = eArgs.fMessage
        End Sub

    End Class

End Namespace
