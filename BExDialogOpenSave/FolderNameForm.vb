' Asks the user for a new folder name, with localized captions set on load. The OK and Cancel
' handlers record the outcome in pOKCode and hide the form rather than closing it, so a caller can
' read OKCode after the form is hidden.
Option Strict Off
Option Explicit On

Imports dramevel.bi.et.Communication.BExTextPool

Partial Friend Class FolderNameForm
	Inherits System.Windows.Forms.Form
	
	
    'global handle to global data
    Private pGlobalData As BExGlobal
    ''' <summary>
    ''' Starts at 1 (cancelled); the button handlers set this: 0 after OK with a non-blank name, 1 after Cancel.
    ''' </summary>
    Private pOKCode As Short = BExLocalOpenSaveDialogConstants.cCancelClicked
	
    Public Property GlobalData() As BExGlobal
        Get
            GlobalData = pGlobalData
        End Get

        Set(ByVal Value As BExGlobal)
            pGlobalData = Value
        End Set
    End Property

    ''' <summary>
    ''' Until a button is clicked this returns the initial cancelled value, so closing the form any
    ''' other way reads as cancelled.
    ''' </summary>
    Public ReadOnly Property OKCode() As Short
        Get
            OKCode = pOKCode
        End Get
    End Property
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
        Me.Hide()
        ' Lets pending window messages run immediately after hiding, before control returns to the
        ' caller.
        System.Windows.Forms.Application.DoEvents()
    End Sub
	
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Trim makes a name of only spaces, such as "   ", count as blank; the form then stays
        ' open and pOKCode is left unchanged.
        If Trim(Me.ctlFolderName.Text) = "" Then
            MsgBox(R3Text("ID_OS30_NO_FOLDER_NAME", "Enter a folder name"), MsgBoxStyle.OKOnly, R3Text("ID_OS30_INPUT_CREATE_FOLDER", "Create New Folder"))
            Exit Sub
        Else
            pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    Private Sub FolderNameForm_Closing(ByVal eventSender As System.Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Cancel As Boolean = iEventArgs.Cancel
        iEventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Each caption is fetched by text-pool key, with English text passed alongside.
    ''' </summary>
    Private Sub FolderNameForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = R3Text("ID_OS30_INPUT_CREATE_FOLDER", "Create New Folder")
        Me.lblFolderCreate.Text = R3Text("ID_OS30_INPUT_FOLDER_NAME", "Folder name")
        Me.cmdOK.Text = R3Text("ID_OS30_CMD_GO", "Ok")
        Me.cmdCancel.Text = R3Text("ID_OS30_CMD_CANCEL", "Cancel")

    End Sub
End Class
