' Confirmation form that asks whether to delete the object itself or only its reference in the
' user's role or favorites. The caller shows the form and reads OKCode afterwards. The OK and
' Cancel handlers store the result and hide the form instead of closing it, so the instance and
' its controls can still be read. Each caption is looked up in BExTextPool by a text key, with an
' English string passed alongside.
Option Explicit On 
Imports dramevel.bi.et.Communication
Imports System.ComponentModel
Friend Class DeleteQuestionForm
    Inherits System.Windows.Forms.Form
    Private pGlobalData As BExGlobal
	''' <summary>
	''' Holds the value set by whichever button handler ran last.
	''' </summary>
	Private pOKCode As Short

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	Public Property GlobalData() As BExGlobal
		Get
			GlobalData = pGlobalData
		End Get
		Set(ByVal Value As BExGlobal)
			pGlobalData = Value
		End Set
	End Property
	Public ReadOnly Property OKCode() As Short
		Get
			OKCode = pOKCode
		End Get
	End Property
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
		' Hide keeps the form alive for the caller, and DoEvents lets the pending repaint run
		' before control returns.
		Hide()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
		Hide()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    Private Sub DeleteQuestionForm_Activated(ByVal iEventSender As Object, ByVal iEventArgs As EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so the title is set again each time the form regains focus,
        ' using the same key as Load.
        Me.Text = BExTextPool.R3Text("ID_OS30_CAP_DELETE", "Delete")
    End Sub

    Private Sub DeleteQuestionForm_Load(ByVal iEventSender As Object, ByVal iEventArgs As EventArgs) Handles MyBase.Load
        Me.Text = BExTextPool.R3Text("ID_OS30_CAP_DELETE", "Delete")
        cmdOK.Text = BExTextPool.R3Text("ID_OS30_CMD_GO", "Ok")
        cmdCancel.Text = BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")
        rdbDeleteCompletely.Text = BExTextPool.R3Text("ID_OS30_RDB_COMPLETELY", "Delete Object")
        rdbDeleteFromRole.Text = BExTextPool.R3Text("ID_OS30_RDB_FROM_ROLE", "Delete only the reference in your role/favorite")
    End Sub

    Private Sub DeleteQuestionForm_Closing(ByVal iEventSender As Object, ByVal cEventArgs As CancelEventArgs) Handles MyBase.Closing
        cEventArgs.Cancel = cEventArgs.Cancel
    End Sub
End Class
