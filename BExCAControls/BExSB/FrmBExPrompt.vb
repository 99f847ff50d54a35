' Shows modal message prompts through one shared form instance. Callers use the shared functions,
' which fill in the message, title or icon, call SetButtons to build the button row from a
' MsgBoxStyle, then call ShowDialog and return the DialogResult set by the clicked button's
' handler. Every call reuses mForm, so text, icon visibility and button layout carry over between
' calls unless a call overwrites them. The Load handler sets the caption and button texts through
' BExTextPool before the form is first displayed.
Imports dramevel.bi.et.Common.Common_Forms
Imports dramevel.bi.et.Communication

Namespace BExSB
Public Class FrmBExPrompt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single instance shared by every shared function, created when the class is first used.
    ''' </summary>
    Private Shared mForm As New FrmBExPrompt
    ''' <summary>
    ''' SetButtons shows the help button only when this is not empty; since VB treats Nothing as
    ''' equal to String.Empty, an unset value hides it.
    ''' </summary>
    Private mHLPID As String
    ''' <summary>
    ''' Masks the low four bits of a MsgBoxStyle, which select the button set; e.g. YesNoCancel (3)
    ''' Or DefaultButton2 (256) And 15 gives 3.
    ''' </summary>
    Private Const cStyleButtons As Integer = 15

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Shared Functions and Subs"

    Public Shared Function BexPrompt(ByVal iBEXPrompt As BExSBPromptInfo) As DialogResult
        mForm.Text = iBEXPrompt.fTitle
        mForm.txtMessage.Text = iBEXPrompt.fMsg

    End Function

    ''' <summary>
    ''' Sets the title to iTitle, which is Nothing when omitted, and shows the buttons chosen by
    ''' iStyle.
    ''' </summary>
    Public Overloads Shared Function PromptBox(ByVal iPrompt As String, Optional ByVal iStyle As MsgBoxStyle = MsgBoxStyle.OKOnly, Optional ByVal iTitle As String = Nothing) As DialogResult
        mForm.txtMessage.Text = iPrompt
        mForm.Text = iTitle
        mForm.SetButtons(iStyle)
        Return mForm.ShowDialog()
    End Function

    ''' <summary>
    ''' Always shows a single OK button; the icon comes from the shared image list by the message's
    ''' index and stays hidden for any state not listed below.
    ''' </summary>
    Public Overloads Shared Function PromptMessage(ByVal iMsg As BExSBMsg, Optional ByVal iParent As System.Windows.Forms.Control = Nothing) As DialogResult
        mForm.txtMessage.Text = iMsg.MsgDisplayText
        mForm.SetButtons(MsgBoxStyle.OKOnly)

        mForm.pctIcon.Image = BExIcons.ImageList.Images(iMsg.MsgIconIndex)
        mForm.pctIcon.Visible = False
        Select Case iMsg.fState
            Case BExSBMsg.EnumBEXSBState.eDark
                'Dark messages are just for logging purposes
                Return DialogResult.OK
            Case BExSBMsg.EnumBEXSBState.eErronous, BExSBMsg.EnumBEXSBState.eCritical
                mForm.pctIcon.Visible = True
            Case BExSBMsg.EnumBEXSBState.eWarning, BExSBMsg.EnumBEXSBState.eCancel
                mForm.pctIcon.Visible = True
            Case BExSBMsg.EnumBEXSBState.eInformation
                mForm.pctIcon.Visible = True
            Case BExSBMsg.EnumBEXSBState.eSuccess
                mForm.pctIcon.Visible = True
        End Select

        ' Both branches center on screen; only the first makes iParent the owner of the dialog.
        If Not iParent Is Nothing Then
            mForm.StartPosition = FormStartPosition.CenterScreen
            Return mForm.ShowDialog(iParent)
        Else
            mForm.StartPosition = FormStartPosition.CenterScreen
            Return mForm.ShowDialog()
        End If

    End Function
#End Region

#Region "Private functions"

    ''' <summary>
    ''' Returns the left edge for a button counted from the right, 100 pixels apart; e.g. a panel
    ''' 400 wide gives x = 290 for index 1 and 190 for index 2.
    ''' </summary>
    Private Function GetPoint(ByVal iIndex As Integer) As System.Drawing.Point
        Return New Point(Me.pnlButtons.Width - 10 - iIndex * 100, 10)
    End Function

    Private Sub SetButtons(ByVal iStyle As MsgBoxStyle)
        Dim mStyle As MsgBoxStyle
        Me.SuspendLayout()
        'Clean up and hide all buttons
        pnlButtons.Controls.Remove(btnOne)
        pnlButtons.Controls.Remove(btnTwo)
        pnlButtons.Controls.Remove(btnThree)
        btnOne = Nothing
        btnTwo = Nothing
        btnThree = Nothing
        btnHelp.Visible = mHLPID <> String.Empty
        btnYes.Visible = False
        pnlButtons.Controls.Remove(btnYes)
        btnNo.Visible = False
        pnlButtons.Controls.Remove(btnNo)
        btnCancel.Visible = False
        pnlButtons.Controls.Remove(btnCancel)
        btnOK.Visible = False
        pnlButtons.Controls.Remove(btnOK)

        'Set buttons visible
        If (iStyle And cStyleButtons) = MsgBoxStyle.OkOnly Then
            btnOne = btnOK
        End If
        If (iStyle And cStyleButtons) = MsgBoxStyle.OkCancel Then
            btnOne = btnOK
            btnTwo = btnCancel
        End If
        If (iStyle And cStyleButtons) = MsgBoxStyle.YesNo Then
            btnOne = btnYes
            btnTwo = btnNo
        End If
        If (iStyle And cStyleButtons) = MsgBoxStyle.YesNoCancel Then
            btnOne = btnYes
            btnTwo = btnNo
            btnThree = btnCancel
        End If
        ' Any style matching none of the four sets above, such as RetryCancel, falls back to a
        ' single OK button.
        If btnOne Is Nothing Then
            btnOne = btnOK
        End If

        Me.AcceptButton = btnOne
        ' Esc maps to Cancel by default; the single-button branch below overrides this.
        Me.CancelButton = btnCancel

        'Determine their location
        If Not btnTwo Is Nothing Then
            If Not btnThree Is Nothing Then
                btnThree.Location = GetPoint(1)
                btnThree.Visible = True
                pnlButtons.Controls.Add(btnThree)
                btnTwo.Location = GetPoint(2)
                btnTwo.Visible = True
                pnlButtons.Controls.Add(btnTwo)
                btnOne.Location = GetPoint(3)
                btnOne.Visible = True
                pnlButtons.Controls.Add(btnOne)
            Else
                btnTwo.Location = GetPoint(1)
                btnTwo.Visible = True
                pnlButtons.Controls.Add(btnTwo)
                btnOne.Location = GetPoint(2)
                btnOne.Visible = True
                pnlButtons.Controls.Add(btnOne)
            End If
        Else
            btnOne.Location = GetPoint(1)
            btnOne.Visible = True
            pnlButtons.Controls.Add(btnOne)
            ' With one button, Esc closes the dialog through that button.
            Me.CancelButton = btnOne
        End If

        'Determine default button
        mStyle = iStyle And (MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.DefaultButton3)
        Select Case mStyle
            Case MsgBoxStyle.DefaultButton1
                Me.AcceptButton = btnOne
            Case MsgBoxStyle.DefaultButton2
                Me.AcceptButton = btnTwo
            Case MsgBoxStyle.DefaultButton3
                Me.AcceptButton = btnThree
        End Select

        Me.ResumeLayout()
        Me.Refresh()

    End Sub
#End Region

#Region "Form events"
    ''' <summary>
    ''' ShowDialog returns the DialogResult set here.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub txtMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged

    End Sub

    Private Sub txtMessage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMessage.MouseDown

    End Sub


#End Region

    ''' <summary>
    ''' Passes the current Text as the third argument for the caption and literal English words for
    ''' the buttons. Because this runs after PromptBox has already set Text, the title that
    ''' PromptBox set is what gets passed here when the form is first shown.
    ''' </summary>
    Private Sub FrmBExPrompt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mForm.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "M03", Me.Text, New String() {})
        Me.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "M03", Me.Text, New String() {})

        btnCancel.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "002", "Cancel", New String() {})
        btnOK.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "001", "OK", New String() {})
        btnYes.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "M01", "Yes", New String() {})
        btnNo.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "M02", "No", New String() {})
        btnHelp.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "M04", "Help", New String() {})
    End Sub


End Class
End Namespace
