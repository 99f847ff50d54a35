' A modal dialog that re-points a named data provider at another query, query view or InfoSet, and
' sets its reference-view and offline-result flags. The shared ChangeDataProvider builds the form,
' whose constructor runs Init to load the provider's current query, InfoCube and flags into
' pQueryDescription. The user may pick another object through the open dialog, clear the
' assignment, or toggle technical names; each of these re-renders the texts through SetTexts. OK
' resets the provider to the chosen object and writes back both flags. The caller gets the chosen
' description through its ByRef argument and the provider looked up again by name.
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api

Partial Public Class BExChangeDataProvider
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Provider being edited, looked up by name in Init; OK resets it, and DeleteAssignment clears
	''' it at once rather than on OK.
	''' </summary>
	Private pDataProvider As BExDataProvider
	Private pApplication As BExApplication

	''' <summary>
	''' Working description that the text boxes show and ChangeDataProvider hands back; AssignQuery
	''' replaces it and DeleteAssignment empties it.
	''' </summary>
	Private pQueryDescription As OSObjectInformation
	Private pInitialQueryDescription As OSObjectInformation

	''' <summary>
	''' Toggled by the technical-names button; when True, SetTexts appends the technical key in
	''' square brackets.
	''' </summary>
	Private pTechnicalNames As Boolean

	''' <summary>
	''' Private, so instances come only from ChangeDataProvider; a BExDataProviderDoesNotExist
	''' thrown by Init leaves the constructor and is caught there.
	''' </summary>
	Private Sub New(ByVal iApplication As BExApplication, ByVal iDataProvider As String, _
						ByVal iQueryDescription As OSObjectInformation)

		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Init(iApplication, iDataProvider, iQueryDescription)
	End Sub

#Region "Event Handlers"

	Private Sub AssignQuery()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim selOpenResult As OSOpenResult
			' A Nothing result means the selection dialog was cancelled; Exit Sub still runs the
			' Finally block, so the cursor is restored.
			selOpenResult = BExHelpWindows.OpenQuery(True)
			If selOpenResult Is Nothing Then
				Exit Sub
			End If
			Dim objectInfo As OSObjectInformation = selOpenResult.SelectedObjectInfo
			' A selection is taken only when its identifying field is non-empty: InfoSets need
			' ObjTechName, queries and query views need ObjKey; any other type keeps the current
			' description, yet the texts are still refreshed below.
			Select Case objectInfo.ObjType
				Case BExObjectType.InfoSet
					If objectInfo.ObjTechName <> "" Then
						pQueryDescription = objectInfo
					End If
				Case BExObjectType.Query
					If objectInfo.ObjKey <> "" Then
						pQueryDescription = objectInfo
					End If
				Case BExObjectType.QueryView
					If objectInfo.ObjKey <> "" Then
						pQueryDescription = objectInfo
					End If
			End Select

			SetTexts()
			SetTooltips()
			SetAccessibilityNames()

			Return
		Catch ex As BExApplication.BExConnectionLostException
			' A lost connection closes the form with Abort and stores the exception in Tag, where
			' a caller holding the form can read it.
			Me.Close()
			Me.DialogResult = DialogResult.Abort
			Me.Tag = ex

		Catch ex As Exception
			BExXMessage.RaiseXMessage(ex)


		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub btnTechnicalNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles btnTechnicalNames.Click
		pTechnicalNames = Not pTechnicalNames
		SetTexts()
	End Sub

	Private Sub btnOkayButton_Click(ByVal iSender As Object, ByVal iEventArgs As System.EventArgs) _
			Handles btnOkayButton.Click
		Try
			Me.Cursor = Cursors.WaitCursor

			' Query views are reset by technical name alone; queries and InfoSets also pass the
			' AttributeKey filled from the InfoCube in Init or from the selection.
			If pQueryDescription.ObjType = BExObjectType.QueryView Then
				pDataProvider.ResetDataprovider(pQueryDescription.ObjTechName)
			Else
				pDataProvider.ResetDataprovider(pQueryDescription.ObjTechName, pQueryDescription.AttributeKey)
			End If

			' Both flags are applied after the reset.
			pDataProvider.SetReferenceQueryView(cbxReferenceView.Checked)
			pDataProvider.SetProvideResultOffline(cbxProvideResultOffline.Checked)

			' Hiding ends the modal ShowDialog in ChangeDataProvider without disposing the form,
			' so pQueryDescription can still be read there.
			Me.Hide()
			Me.Cursor = Cursors.Default
		Catch ex As Exception
			BExXMessage.RaiseXMessage(ex)
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Hide()
	End Sub

	Private Sub BExAssignQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BExAssignQuery.Click
		Try
			AssignQuery()
		Catch ex As Exception
			BExXMessage.RaiseXMessage(ex)
		End Try
	End Sub

	Private Sub DeleteAssignment()
		Try
			' Clearing acts on the provider immediately, before OK or Cancel; SetTexts then blanks
			' the fields when the emptied description has ObjType 0.
			pDataProvider.Clear()
			pQueryDescription = Nothing
			SetTexts()
		Catch ex As Exception
			BExXMessage.RaiseXMessage(ex)
		End Try
	End Sub


#End Region

#Region "Class BExDataProviderDoesNotExist"
	Private Class BExDataProviderDoesNotExist
		Inherits System.Exception

		Private pDPName As String

		Friend Sub New(ByVal iDPName As String)
			pDPName = iDPName
		End Sub

		Public Overrides ReadOnly Property Message() As String
			Get
				' Builds the message text from the missing provider name kept by the constructor.
				Return BExAddInTexts.DataProviderDoesNotExist(pDPName)
			End Get
		End Property
	End Class
#End Region

#Region "Methods"

	''' <summary>Call to change query view assigned to this datasource</summary>
	Friend Shared Function ChangeDataProvider(ByVal iWindow As IWin32Window, ByVal iApplication As BExApplication, _
							ByVal iDPName As String, ByRef iQueryDescription As OSObjectInformation) As BExDataProvider

		Dim changeDP As BExChangeDataProvider
		Try
			' If the named provider is missing, the user sees a message box and the caller gets
			' Nothing instead of a dialog.
			changeDP = New BExChangeDataProvider(iApplication, iDPName, iQueryDescription)
		Catch ex As BExDataProviderDoesNotExist
			MsgBox(ex.Message, MsgBoxStyle.OkOnly, BExAddInTexts.BusinessExplorer)
			Return Nothing
		End Try

		Try
			If changeDP.ShowDialog(iWindow) = DialogResult.OK Then
				' The caller's description changes only when the dialog returns OK; on Cancel it
				' keeps its incoming value.
				iQueryDescription = changeDP.pQueryDescription
			End If
		Finally
			changeDP.Dispose()
		End Try

		' The provider is fetched again by name rather than taken from the form, and it is
		' returned whether or not the user confirmed.
		Return iApplication.DataProviders(iDPName)

	End Function

#End Region

	Private Sub cmdDeleteAssignment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteAssignment.Click
		Me.DeleteAssignment()
	End Sub

	Public Sub Init(ByVal iApplication As BExExcelApplication, ByVal iDataProvider As String, ByVal iQueryDescription As OSObjectInformation)
		' Guards every later use of pDataProvider: an unknown name throws before any control is
		' touched.
		If iApplication.DataProviders(iDataProvider) Is Nothing Then
			Throw (New BExDataProviderDoesNotExist(iDataProvider))
		End If

		btnTechnicalNames.ImageList = BExSharedImageList.SmallImageList
		btnTechnicalNames.ImageIndex = 419
		cmdDeleteAssignment.ImageList = BExSharedImageList.SmallImageList
		cmdDeleteAssignment.ImageIndex = 341
		BExAssignQuery.ImageList = BExSharedImageList.SmallImageList
		BExAssignQuery.ImageIndex = 54

		' set highest described type
		pQueryDescription = iQueryDescription
		pInitialQueryDescription = iQueryDescription
		' Whatever type comes in, the starting description is treated as a Query, so SetTexts
		' labels it as one.
		pQueryDescription.ObjType = BExObjectType.Query
		' end highest described type

		pDataProvider = iApplication.DataProviders(iDataProvider)
		pApplication = iApplication
		tbxDataProviderName.Text = pDataProvider.Name
		' Provider values win over the incoming ones; each one falls back to the caller's value
		' when the provider's is empty. For example, an InfoCube of "" keeps the caller's
		' AttributeKey.
		pQueryDescription.ObjTechName = pDataProvider.Query
		If pDataProvider.Request.Properties.QueryDescription = "" Then
			pQueryDescription.ObjText = iQueryDescription.ObjTechName
		Else
			pQueryDescription.ObjText = pDataProvider.Request.Properties.QueryDescription
		End If
		If pDataProvider.InfoCube = "" Then
			pQueryDescription.AttributeKey = iQueryDescription.AttributeKey
		Else
			pQueryDescription.AttributeKey = pDataProvider.InfoCube
		End If
		If pDataProvider.InfoCubeText = "" Then
			pQueryDescription.AttributeText = iQueryDescription.AttributeText
		Else
			pQueryDescription.AttributeText = pDataProvider.InfoCubeText
		End If

		btnOkayButton.Text = BExAddInTexts.Ok
		btnCancel.Text = BExAddInTexts.Cancel
		lblDataProvider.Text = BExAddInTexts.DataProvider
		lblInfocube.Text = BExAddInTexts.InfoCube
		Me.Text = BExAddInTexts.ChangeDataProvider
		cbxProvideResultOffline.Text = BExAddInTexts.ProvideResultOffline
		cbxReferenceView.Text = BExAddInTexts.ReferenceTheAssignedQueryView

		' With the check at the top this branch always finds a provider; the Else defaults are
		' offline off and reference on.
		If Not pDataProvider Is Nothing Then
			cbxProvideResultOffline.Checked = pDataProvider.ProvideResultOffline
			cbxReferenceView.Checked = pDataProvider.ReferenceQueryView
		Else
			cbxProvideResultOffline.Checked = False
			cbxReferenceView.Checked = True
		End If

		SetTexts()

		' The help link is set only while a backend connection exists.
		If CommunicationFactory.Connected Then
			hlpDataProv.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.AddInGui)
			hlpDataProv.SetHelpNavigator(Me, HelpNavigator.Index)
		End If
	End Sub

	''' <summary>
	''' These MouseUp handlers have no Handles clause and act only on the left button, mirroring the
	''' button click handlers.
	''' </summary>
	Private Sub pcbAssignQuery_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If e.Button = MouseButtons.Left Then
			AssignQuery()
		End If
	End Sub

	Private Sub pcbDeleteAssignment_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If e.Button = MouseButtons.Left Then
			DeleteAssignment()
		End If
	End Sub

	Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If e.Button = MouseButtons.Left Then
			pTechnicalNames = Not pTechnicalNames
			SetTexts()
		End If
	End Sub


	Private Sub SetAccessibilityNames()
		If pTechnicalNames Then
			btnTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
		Else
			btnTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
		End If
		tbxInfoCube.AccessibleName = tbxInfoCube.Text
		tbxQueryView.AccessibleName = tbxQueryView.Text

		cmdDeleteAssignment.AccessibleName = BExAddInTexts.DeleteAssignmentOfQueryView
		BExAssignQuery.AccessibleName = BExAddInTexts.AssignQueryView
	End Sub

	Private Sub SetTexts()
		' ObjType 0 means nothing is assigned, and all three fields are blanked.
		If pQueryDescription.ObjType <> 0 Then
			If pTechnicalNames Then
				' With text "Sales" and key "Q1" the query box shows "Sales [Q1]"; the InfoCube
				' line has no space before its bracket.
				tbxQueryView.Text = pQueryDescription.ObjText & " [" & pQueryDescription.ObjTechName & "]"
				tbxInfoCube.Text = pQueryDescription.AttributeText & "[" & pQueryDescription.AttributeKey & "]"
			Else
				tbxQueryView.Text = pQueryDescription.ObjText
				tbxInfoCube.Text = pQueryDescription.AttributeText
			End If
			Select Case pQueryDescription.ObjType
				Case BExObjectType.QueryView
					lblQueryView.Text = BExAddInTexts.QueryView
				Case BExObjectType.Query
					lblQueryView.Text = BExAddInTexts.Query
				Case BExObjectType.InfoSet
					lblQueryView.Text = BExAddInTexts.InfoProvider
				Case Else
					' An unknown type is reported, but the text boxes were already filled above.
					BExXMessage.RaiseXMessage(New Exception("BExChangeDateProvider.SetTexts: Invalid Object Type: " & pQueryDescription.ObjType.ToString))
			End Select
		Else
			tbxQueryView.Text = ""
			tbxInfoCube.Text = ""
			lblQueryView.Text = ""
		End If

		' Runs last so the tooltips and accessible names match the text boxes just set.
		SetTooltips()
		SetAccessibilityNames()
	End Sub


	''' <summary>
	''' The button's tooltip names the action the next click will take, the opposite of the current
	''' technical-names state.
	''' </summary>
	Private Sub SetTooltips()
		If pTechnicalNames Then
			ttpChangeDataProv.SetToolTip(btnTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
		Else
			ttpChangeDataProv.SetToolTip(btnTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
		End If
		ttpChangeDataProv.SetToolTip(tbxInfoCube, tbxInfoCube.Text)
		ttpChangeDataProv.SetToolTip(tbxQueryView, tbxQueryView.Text)

		ttpChangeDataProv.SetToolTip(cmdDeleteAssignment, BExAddInTexts.DeleteAssignmentOfQueryView)
		ttpChangeDataProv.SetToolTip(BExAssignQuery, BExAddInTexts.AssignQueryView)
	End Sub


	''' <summary>
	''' On hover the tooltip is refreshed from the box's current text, since that text changes after
	''' Init.
	''' </summary>
	Private Sub tbxDataProviderName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxDataProviderName.MouseHover
		Me.ttpChangeDataProv.SetToolTip(Me.tbxDataProviderName, Me.tbxDataProviderName.Text)
	End Sub

	Private Sub tbxInfoCube_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxInfoCube.MouseHover
		Me.ttpChangeDataProv.SetToolTip(Me.tbxInfoCube, Me.tbxInfoCube.Text)
	End Sub

	Private Sub tbxQueryView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxQueryView.MouseHover
		Me.ttpChangeDataProv.SetToolTip(Me.tbxQueryView, Me.tbxQueryView.Text)
	End Sub
End Class
