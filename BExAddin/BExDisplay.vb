Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.api.BExApplication

''' <summary>
''' Provides basic operations for the UI to warm up and display variable screen etc.
''' </summary>
Friend NotInheritable Class BExDisplay
	Implements IBExDisplay

#Region "Member Variables"

	Private pExcelApplication As BExExcelApplication
#End Region

#Region "Constructors"

	Friend Sub New(ByVal iExcelApplication As BExExcelApplication)
		pExcelApplication = iExcelApplication
	End Sub

#End Region

	' Defined in IBExDisplay
	Public Function ShowVariableScreen(ByVal iVariableContainer As BExVariables) As Boolean Implements IBExDisplay.ShowVariableScreen

		Dim lInvoker As New BExInvoker

		Try
			' In design mode no dialog opens and the function falls through, returning False
			' by default.
			If Not BExMenu.DesignMode Then

				iVariableContainer.ParentType = pExcelApplication.ParentType
				iVariableContainer.ParentName = pExcelApplication.ParentName
				' Disposed once read: a closed modal form keeps its windows (under Mono they added up with each opening).
				Using lVarScreen As Global.System.Windows.Forms.Form = New dramevel.bi.et.analyzer.variablescreen.BExVarScreen(iVariableContainer)

				lInvoker.SetForm(lVarScreen)
				BExConnect.ShowForm(lInvoker)
				' Abort signals a lost connection; the screen's Tag is expected to hold the
				' exception to show.
				If lInvoker.Result = DialogResult.Abort Then
					BExTools.ShowServerErrorBox(CType(lVarScreen.Tag, BExConnectionLostException))
					Return False
				ElseIf lInvoker.Result = DialogResult.Cancel Then
					Return False
				Else
					' Any result other than Abort or Cancel counts as confirmed.
					Return True
				End If
				End Using

			End If
		Catch ex As BExConnectionLostException
			BExTools.ShowServerErrorBox(ex)
			Return False
		Catch ex As Exception
			Call BExXMessage.RaiseXMessage(ex)
			Return False
		End Try

	End Function
End Class
