' A Windows Forms dialog that shows progress through four stages of error-log handling and lets
' the user edit the SZFSettings object it was given. Callers push progress in through PerformStep
' and UpdatePGBar, and FinishDialog closes the dialog. Cancel aborts the thread stored in
' CollectorThread. Edits to the settings controls are written straight into the shared Setting
' object, but only once construction has finished and only if a Setting was supplied.
Option Explicit On 
Option Strict On

Imports System.Text.RegularExpressions

Friend Class FrmSendErrorLog
    Inherits System.Windows.Forms.Form

    Friend Setting As SZFSettings
    ''' <summary>
    ''' True while InitializeComponent runs, so that change events raised during designer setup exit
    ''' early instead of writing into Setting.
    ''' </summary>
    Private mInitializing As Boolean

    Public Sub New()
        MyBase.New()

        mInitializing = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        mInitializing = False
    End Sub

    Public Sub New(ByVal iSetting As SZFSettings)
        MyBase.New()

        mInitializing = True
        Setting = iSetting
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mInitializing = False
    End Sub

    ''' <summary>
    ''' The stages are listed in order, and lbl1 to lbl4 are the labels shown for them.
    ''' </summary>
    Public Enum EnumStep
        NotInitialized = -1
        CollectInfo = 0
        Collect = 1
        Zip = 2
        Mail = 3
    End Enum

    Private mLastStep As EnumStep = EnumStep.NotInitialized

    Public Sub UpdatePGBar(ByVal NewPGValue As Integer)
        ProgressBar.Value = NewPGValue
    End Sub

    Public Sub FinishDialog()
        Me.Close()
    End Sub

    Public Sub PerformStep(ByVal iES As EnumStep, ByVal iNr As Integer)
        ' The highlight changes only when the stage changes, but the bar advances one step on
        ' every call. For example, calling Collect three times highlights lbl2 once and moves the
        ' bar three steps. Each case whitens only the previous stage's label, so stages are
        ' expected to arrive in order.
        If Not mLastStep = iES Then
            mLastStep = iES
            Select Case mLastStep
                Case EnumStep.CollectInfo
                    lbl1.ForeColor = Color.YellowGreen
                    lbl2.ForeColor = Color.White
                Case EnumStep.Collect
                    lbl2.ForeColor = Color.YellowGreen
                    lbl1.ForeColor = Color.White
                Case EnumStep.Zip
                    lbl3.ForeColor = Color.YellowGreen
                    lbl2.ForeColor = Color.White
                Case EnumStep.Mail
                    lbl4.ForeColor = Color.YellowGreen
                    lbl3.ForeColor = Color.White
            End Select
        End If
        ' Repaints and pumps pending messages so the dialog redraws while long work runs on the
        ' calling thread.
        Me.Activate()
        ProgressBar.PerformStep()
        Me.Refresh()
        ProgressBar.Show()
        ProgressBar.Refresh()
        Me.Update()
        Application.DoEvents()
    End Sub

    Public CollectorThread As Threading.Thread

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' CollectorThread must be set before Cancel is pressed.
        Me.CollectorThread.Abort()
        Me.ProgressBar.Value = 0
        Me.Close()
    End Sub

    Private Sub FrmSendErrorLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.Setting Is Nothing Then
            ' mInitializing is already False here, so these assignments raise the change handlers,
            ' which write the mapped mode and the reparsed size limit back into Setting.
            Me.cmbMode.SelectedIndex = Setting.oMode
            Me.cmbDir.Items.Add(Setting.EMailDir)
            cmbDir.SelectedIndex = 0
            cmbDir.Text = Setting.EMailDir
            txtEmailSize.Text = Setting.EMailSizeLimit.ToString
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Me.grpSettings.Visible = True
        ' Both Help and Config reveal the settings group by enlarging the form.
        Me.Height = 368
    End Sub

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        Me.grpSettings.Visible = True
        Me.Height = 368

    End Sub

    Private Sub txtEmailSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailSize.TextChanged

        If Me.mInitializing Or Setting Is Nothing Then Exit Sub
        Dim i As Integer = 0

        ' Non-digits are stripped. Assigning Text raises this handler again, and that pass finds
        ' nothing left to strip. For example, "12a3" becomes "123", which gives a limit of 123.
        ' Empty text raises FormatException and oversized text raises OverflowException; both are
        ' logged, and the previous limit is kept.
        Me.txtEmailSize.Text = Regex.Replace(Me.txtEmailSize.Text, "[^0123456789]", "")
        Try
            Setting.EMailSizeLimit = Integer.Parse(Me.txtEmailSize.Text)
        Catch ex As FormatException
            BExTrace.WriteException("$ bad format EMailSizeLimit" + Me.txtEmailSize.Text, ex)
        Catch ex As OverflowException
            BExTrace.WriteException("$ bad format EMailSizeLimit" + Me.txtEmailSize.Text, ex)
        End Try

    End Sub

    Private Sub txtEmailSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSize.KeyPress
    End Sub

    Private Sub cmbMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMode.SelectedIndexChanged

        If Me.mInitializing Or Setting Is Nothing Then Exit Sub

        ' Indices 0 to 6 map to modes. Any other index, such as -1 when nothing is selected,
        ' leaves Mode unchanged.
        Select Case cmbMode.SelectedIndex
            Case 0
                Setting.Mode = SZFSettings.Modes.Off
            Case 1
                Setting.Mode = SZFSettings.Modes.Prompt
            Case 2
                Setting.Mode = SZFSettings.Modes.PromptNoMail
            Case 3
                Setting.Mode = SZFSettings.Modes.Silent
            Case 4
                Setting.Mode = SZFSettings.Modes.SilentNoMail
            Case 5
                Setting.Mode = SZFSettings.Modes.SilentBG
            Case 6
                Setting.Mode = SZFSettings.Modes.SilentBGNoMail
        End Select

    End Sub

End Class
