' Shows a modal dialog that asks whether to delete only a reference to an object, or the object
' itself with all its references. Run puts the object's description into both radio-button
' captions, preselects the reference-only option, shows the dialog and returns the choice. Both
' buttons go through OnCloseDialog, which stores the result and hides the form, ending ShowDialog.
Option Strict Off
Option Explicit On

Imports dramevel.bi.et.BExOpenSaveBase
Imports dramevel.bi.et.BExOpenSaveBase.OSRes
Imports dramevel.bi.et.BExCommon

Friend Class OSFormDelete
#Region "Variables"
	Private mResult As OSDeleteDialogResult
#End Region
#Region "Constructor"
	Public Sub New()
           MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Init()
	End Sub
#End Region
#Region "Initialisation"
	Private Sub Init()
		Me.Text = OSGlobal.TextPool("007", "Delete")
		Me.lblCaption.Text = OSGlobal.TextPool("089", "What do you want to delete?")
		btnOK.Text = OSGlobal.TextPool("004", "OK")
		btnCancel.Text = OSGlobal.TextPool("005", "Cancel")
	End Sub
#End Region
#Region "OnEvents"
	Private Sub OnCloseDialog(ByVal piResult As OSDeleteDialogResult)
		mResult = piResult
		' Hiding the form rather than closing it ends the modal loop without disposing the form,
		' so the instance can be run again.
		Me.Hide()
	End Sub
#End Region
#Region "GuiEvents"
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		If rdbDeleteReference.Checked Then
			OnCloseDialog(OSDeleteDialogResult.DeleteReference)
		ElseIf rdbDeleteObject.Checked Then
			OnCloseDialog(OSDeleteDialogResult.DeleteObject)
		Else
			' Fallback for when neither radio button is checked.
			OnCloseDialog(OSDeleteDialogResult.Cancel)
		End If
	End Sub
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		OnCloseDialog(OSDeleteDialogResult.Cancel)
	End Sub
#End Region
#Region "funct"
	Function Run(ByVal piObjDescription As String) As OSDeleteDialogResult
		' The default stays Cancel if the form is closed without using either button.
		mResult = OSDeleteDialogResult.Cancel
		rdbDeleteReference.Checked = True
		' The description is passed along with the text for the '&1' placeholder.
		rdbDeleteReference.Text = OSGlobal.TextPool("090", "Delete only reference to '&1'", New String() {piObjDescription})
		rdbDeleteObject.Text = OSGlobal.TextPool("091", "Delete '&1' permanently and with all references", New String() {piObjDescription})

		Me.ShowDialog()
		Run = mResult
	End Function
#End Region

       Private Sub OSFormDelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

       End Sub
   End Class
