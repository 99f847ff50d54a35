' Shows the workbook's ID, then checks the typed password against the one stored in the
' application's properties, recording the result both on this dialog and on the application. Load
' reads pApplication, which only the Friend constructor sets.
Option Strict Off
Option Explicit On 
Public Class BExPassword

    Private pApplication As BExExcelApplication
    Private pValidPassword As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub BExPassword_Load(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Load
        txtWorkbookID.Text = pApplication.WorkbookID()
        Init()
    End Sub

    ''' <summary>
    ''' Cancel leaves pValidPassword False and leaves PasswordValidated unchanged.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdOk.Click
        If txtPassword.Text = pApplication.Properties.Password Then
            pValidPassword = True
            pApplication.PasswordValidated = True
        Else
            MsgBox(BExAddInTexts.ThePasswordIsWrong, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            pValidPassword = False
            pApplication.PasswordValidated = False
        End If

        ' Either outcome closes the dialog, so each showing allows one attempt.
        Me.Close()

    End Sub

    Friend Sub New(ByVal iApplication As BExExcelApplication)
        pApplication = iApplication
        InitializeComponent()
    End Sub

    Private Sub Init()
        lblPassword.Text = BExAddInTexts.Password
        lblWorkbookId.Text = BExAddInTexts.WorkbookName
    End Sub

    ''' <summary>
    ''' Read this after the dialog closes; it is False when the user cancelled.
    ''' </summary>
    Friend ReadOnly Property Valid() As Boolean
        Get
            Return pValidPassword
        End Get
    End Property


End Class
