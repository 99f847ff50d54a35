' A WinForms dialog for viewing and changing one Excel workbook's settings through a
' BExExcelApplication: flags, password, refresh exit macro, transfer mode, theme and style update
' mode, plus its items and data providers. The constructor that takes the application stores it
' first, because every Init routine and the Load handler read from it. Init fills the captions and
' the item, data provider and theme lists, and InitializeSettings then copies the current property
' values into the controls. The OK button gathers every control value into one BExParameter with
' CMD set to SET_WORKBOOK_PROPERTIES and sends it through pApplication.Process. Item, data
' provider and theme buttons act on their collections at once, and each then rebuilds its list.
Imports System.Threading


Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.BExURLServices
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.common
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExApplicationProperties
Imports dramevel.bi.et.admin


''' <summary>
''' WorkBookProperties DiaLog.
''' </summary>
<CLSCompliant(False)> _
Public Class BExWBProperties

    ''' <summary>
    ''' Workbook application this dialog reads from and writes to; all handlers and Init routines
    ''' use it.
    ''' </summary>
    Private pApplication As BExExcelApplication

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Init()
    End Sub

    ''' <summary>
    ''' Opens the selected item's own dialog. Both lists are rebuilt afterwards, and the rebuild
    ''' also disables the item and data provider buttons until something is selected again.
    ''' </summary>
    Private Sub btnItemProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemProperties.Click
        Dim myItem As BExItem = pApplication.Items(CType(lbxItems.SelectedItem, String))
        myItem.PropertiesDialog()
        InitItems()
        InitDataProvider()
    End Sub

    Private Sub btnItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemDelete.Click
        ' Removes the item by the name shown in the list; the list strings are the item names
        ' added in InitItems.
        pApplication.Items.Delete(CType(lbxItems.SelectedItem, String))
        InitItems()
        InitDataProvider()
    End Sub

    Private Sub btnDPProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDPProp.Click
        ' Selected data provider, looked up by the name shown in the list.
        Dim myDataProvider As BExDataProvider = pApplication.DataProviders(CType(lbxDataProvider.SelectedItem, String))
        Dim myOSObjectInformation As New OSObjectInformation

        ' The query name serves as both the display text and the technical name of the object
        ' handed to the change dialog.
        myOSObjectInformation.ObjText = myDataProvider.Query
        myOSObjectInformation.ObjType = BExObjects.BExObjectType.Query
        myOSObjectInformation.ObjTechName = myDataProvider.Query

        BExChangeDataProvider.ChangeDataProvider(Me, pApplication, CType(lbxDataProvider.SelectedItem, String), myOSObjectInformation)
        InitDataProvider()
    End Sub

    Private Sub btnDPDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDPDelete.Click
        pApplication.DataProviders.Remove(lbxDataProvider.SelectedItem.ToString)

        InitDataProvider()
    End Sub

    Private Sub btnDPCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDPCreate.Click
        Dim myNumber, myDPName As String
        Dim myOSObjectInformation As New OSObjectInformation

        Dim i As Integer

        ' Picks the first unused default name: i starts at 0, so the first candidate is
        ' DATA_PROVIDER_1; if _1 and _2 exist, the loop stops at DATA_PROVIDER_3.
        Do
            i = i + 1
            myNumber = i.ToString
            myDPName = "DATA_PROVIDER_" & myNumber
            If pApplication.DataProviders(myDPName) Is Nothing Then Exit Do
        Loop

        Try
            BExCreateDataprovider.CreateNewDataProvider(Me, pApplication, myDPName, myOSObjectInformation)
        Catch ccle As BExApplication.BExConnectionLostException
            ' A lost connection hides the dialog instead of reporting an error; the list is still
            ' rebuilt below.
            Me.Hide()
        End Try
        InitDataProvider()
    End Sub

    Public Sub New(ByVal iApplication As BExExcelApplication)
        MyBase.New()
        Try
            pApplication = iApplication
            'Initialisierung
            InitializeComponent()
            Init()
            InitializeSettings()
        Catch Ex As Exception
            BExXMessage.RaiseXMessage(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the password dialog for a protected workbook whose password has not yet been
    ''' validated.
    ''' </summary>
    Private Sub BExWBProperties_Load(ByVal iSender As Object, ByVal iEventArgs As EventArgs) Handles MyBase.Load
        If pApplication.Properties.ProtectWB = True AndAlso Not (pApplication.PasswordValidated) Then
            Dim myPassword As New BExPassword(pApplication)
            myPassword.ShowDialog()
            If Not (pApplication.PasswordValidated) Then
                ' If the password is still not validated, the dialog result is set to Abort, which
                ' closes a modally shown form without applying anything.
                Me.DialogResult = DialogResult.Abort
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls the OLAP API's UpdateThemeFromCurrentStyles method for the selected theme.
    ''' </summary>
    ''' <param name="sender">Sender of this event.</param>
    ''' <param name="e">EventArgs of this event.</param>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' With no theme selected, the handler only switches the cursor back.
        Cursor.Current = Cursors.WaitCursor
        Dim myEntry As ComboBoxEntry = CType(lbxTheme.SelectedItem, ComboBoxEntry)
        If myEntry IsNot Nothing Then
            ' The entry key is the theme name, so the theme is looked up by that name.
            Dim myTheme As BExTheme = BExThemes.Theme(CType(myEntry.Key, String))
            pApplication.UpdateThemeFromCurrentStyles(myTheme)

            MsgBox(BExAddInTexts.ThemeSuccessfullyUpdatedFromWorkbook, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the selected theme from the frontend's theme repository.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If (lbxTheme.SelectedItem IsNot Nothing) Then
            ' The selected entry's key holds the theme name, which is what Delete expects.
            Dim myName As String = CType(CType(lbxTheme.SelectedItem, ComboBoxEntry).Key, String)
            BExThemes.Delete(myName)
            MsgBox(BExAddInTexts.ThemeSucessfullyRemovedFromTheFrontendCollection(myName), MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
        End If

        ' InitThemes reloads the collection from the backend and rebuilds the list, reselecting
        ' the workbook's theme if it is listed.
        InitThemes()
    End Sub

    ''' <summary>
    ''' Creates a new theme that is then added to the frontend's theme repository.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' A generated GUID string is offered as the default name; InputBox returns an empty string
        ' when the user cancels.
        Dim myName As String = InputBox(BExAddInTexts.PleaseEnterANewThemeName, BExAddInTexts.BusinessExplorer, BExGUID.GetGuid25())
        Dim myTheme As BExTheme
        Dim myErrorMsg As String
        Dim myIndex As Integer
        ' Checks run in order: cancel, length over 30, name already present, then CheckName, whose
        ' empty result means the name is accepted.
        If (myName = "") Then
            'ignore - user hit the Cancel button
        ElseIf myName.Length > 30 Then
            MsgBox(BExAddInTexts.PleaseEnterAThemeNameWithAtMost30Characters, MsgBoxStyle.Exclamation, BExAddInTexts.BusinessExplorer)
        ElseIf (BExThemes.Theme(myName) IsNot Nothing) Then
            MsgBox(BExAddInTexts.ThemeAlreadyExists, MsgBoxStyle.Exclamation, BExAddInTexts.BusinessExplorer)
        Else
            myErrorMsg = BExThemes.CheckName(myName)
            If (myErrorMsg = "") Then
                myTheme = BExThemes.Add(myName)
                ' The new theme is added and selected in the list, so pressing OK afterwards
                ' writes it as the workbook's THEME.
                myIndex = lbxTheme.Items.Add(New ComboBoxEntry(myTheme.Name, myTheme.Name))
                lbxTheme.SelectedIndex = myIndex
            Else
                MsgBox(myErrorMsg, MsgBoxStyle.Exclamation, BExAddInTexts.BusinessExplorer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the frontend's theme repository to the backend (e.g. BWMT). It doesn't store anything in the workbook as the theme is not assigned to the workbook.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Cursor.Current = Cursors.WaitCursor
        BExThemes.SaveToBackend()
        MsgBox(BExAddInTexts.ThemesSuccessfullySaved, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Gets triggered if the checkbox which controls whether a password should be used or not is clicked. Enables or disables the two password textboxes accordingly.
    ''' </summary>
    Private Sub chxProtectWB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chxProtectWB.CheckedChanged
        ' The group holds the password and confirmation boxes, which only matter while protection
        ' is on.
        If chxProtectWB.Checked = True Then
            grpPassword.Enabled = True
        Else
            grpPassword.Enabled = False
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Every setting is sent as one named parameter; flags use "X" for on and an empty string
        ' for off.
        Dim myParameter As New api.BExParameter
        Dim myValue As String = ""
        Dim myExitMacro As String = ""
        Dim myStyleUpdateMode As String
        Dim myThemeEntry As ComboBoxEntry

        ' Nothing is sent and the dialog stays open while IsPasswordOK fails.
        If IsPasswordOK() Then
            'Gesamtgröße der Datei reduzieren
            myParameter.Add("HIDE_WORKBOOK", 0, myValue)

            'Screen variable erneut verarbeiten 
            If chxProcessVariableOnRefresh.Checked = True Then
                myValue = "X"
            Else
                myValue = ""
            End If

            myParameter.Add("PROCESS_VARIABLE", 0, myValue)

            'Workbook schützen
            If chxProtectWB.Checked = True Then
                myValue = "X"
            Else
                myValue = ""
            End If

            myParameter.Add("PROTECT_WORKBOOK", 0, myValue)
            myParameter.Add("WORKBOOK_PASSWORD", 0, txtPassword.Text)

            'Refresh Exit
            If rdbRefreshExit.Checked = True Then
                myExitMacro = txtRefreshMacro.Text
            End If
            myParameter.Add("REFRESH_EXIT_MACRO", 0, myExitMacro)

            'Refresh workbook on Open
            If chxRefreshWBOnOpen.Checked = True Then
                myValue = "X"
            Else
                myValue = ""
            End If
            myParameter.Add("REFRESH_WB_ON_OPEN", 0, myValue)

            ' Drag and drop is set directly on the properties object rather than sent as a
            ' parameter.
            pApplication.Properties.AllowDragAndDrop = cbxAllowDragAndDrop.Checked

            ' THEME is sent only when a theme is selected; its value is the entry key, the theme
            ' name.
            If Not (lbxTheme.SelectedItem Is Nothing) Then
                myParameter.Add("THEME", DirectCast(lbxTheme.SelectedItem, ComboBoxEntry).Key)
            End If

            If rdbAddNewStyles.Checked Then
                ' The mode enum is sent as its integer value written as text, and the last checked
                ' radio button decides it.
                myStyleUpdateMode = CInt(BExApplicationProperties.BExStyleUpdateMode.AddNewStyles).ToString
            End If
            If rdbInactive.Checked Then
                myStyleUpdateMode = CInt(BExApplicationProperties.BExStyleUpdateMode.Inactive).ToString
            End If
            If rdbUpdateAlways.Checked Then
                myStyleUpdateMode = CInt(BExApplicationProperties.BExStyleUpdateMode.UpdateAlways).ToString
            End If
            myParameter.Add("STYLE_UPDATE_MODE", myStyleUpdateMode)
            myParameter.Add("CMD", 0, "SET_WORKBOOK_PROPERTIES")

            ' WORKBOOK_MODE is empty in frontend analysis mode and "X" in any other application
            ' mode.
            If pApplication.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.FrontendAnalysis Then
                myValue = ""
            Else
                myValue = "X"
            End If
            myParameter.Add("WORKBOOK_MODE", 0, myValue)
            ' SelectedValue holds the mode stored in the Name column of the transfer mode table,
            ' converted to an integer and sent as text.
            myParameter.Add("TRANSFER_MODE", 0, CInt(cmbTransferMode.SelectedValue).ToString)
            Try
                ' Every parameter collected above goes to the application in this one call.
                pApplication.Process(myParameter)
            Catch myBExConnectionLostException As BExApplication.BExConnectionLostException
                ' A lost connection is stored on the form's Tag instead of being shown; the dialog
                ' still closes below.
                Me.Tag = myBExConnectionLostException
            Catch ex2 As ThreadAbortException
                Trace.WriteLine("BExWorkbookProperties-> cmdOk_Click: Aborting thread")
                Throw ex2
            Catch Ex As Exception
                BExXMessage.RaiseXMessage(Ex)
            End Try
            'Dialog schliessen
            Me.Close()
        End If
    End Sub

    Private Sub cmdRemoveMacros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveMacros.Click
        ' Toggles macros and switches the caption to the opposite action; with no access to the
        ' VBA project, nothing happens.
        Select Case pApplication.HasMacrosAttached
            Case BExExcelApplication.BExHasMacrosAttached.True
                pApplication.RemoveVBACode()
                cmdRemoveMacros.Text = BExAddInTexts.AttachMacros
                MsgBox(BExAddInTexts.MacrosSuccesfullyRemovedFromWorkbook, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Case BExExcelApplication.BExHasMacrosAttached.False
                cmdRemoveMacros.Text = BExAddInTexts.DeleteMacros
                pApplication.AttachVBACode()
                MsgBox(BExAddInTexts.MacrosSuccesfullyAttachedToTheWorkbook, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
        End Select
    End Sub

    Private Sub rdbRefreshExit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbRefreshExit.CheckedChanged
        OnRefreshExitChanged()
    End Sub

    Private Sub rdbNoExit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbNoExit.CheckedChanged
        OnRefreshExitChanged()
    End Sub

    ''' <summary>
    ''' Sets the localized captions and fills the lists; the macro button caption reflects the
    ''' current macro state.
    ''' </summary>
    Private Sub Init()
        Me.rdbAddNewStyles.Text = BExAddInTexts.ApplyNewStyles
        Me.rdbUpdateAlways.Text = BExAddInTexts.ReapplyThemeBeforeRendering
        Me.rdbInactive.Text = BExAddInTexts.DonotUseATheme

        Me.chxProcessVariableOnRefresh.Text = BExAddInTexts.ProcessVariablesOnRefresh
        Me.chxProtectWB.Text = BExAddInTexts.ProtectWorkbook
        Me.chxRefreshWBOnOpen.Text = BExAddInTexts.RefreshWorkbookOnOpen
        Me.cmdCancel.Text = BExAddInTexts.Cancel
        Me.cmdOk.Text = BExAddInTexts.Ok
        Me.Text = BExAddInTexts.WorkbookSettings
        Me.lblWorkbookID.Text = BExAddInTexts.WorkbookName

        ' The transfer mode list is filled here, before InitializeSettings runs, so the combo box
        ' already has its rows.
        InitTransferMode()

        Select Case pApplication.HasMacrosAttached
            Case BExExcelApplication.BExHasMacrosAttached.False
                cmdRemoveMacros.Text = BExAddInTexts.AttachMacros
            Case BExExcelApplication.BExHasMacrosAttached.NoAccessToProject
                cmdRemoveMacros.Text = BExAddInTexts.NoMacroAccess
            Case BExExcelApplication.BExHasMacrosAttached.True
                cmdRemoveMacros.Text = BExAddInTexts.DeleteMacros
        End Select

        Me.lblConfirmPassword.Text = BExAddInTexts.ConfirmPassword
        Me.lblPassword.Text = BExAddInTexts.Password
        Me.cbxAllowDragAndDrop.Text = BExAddInTexts.AllowDragAndDrop

        InitThemes()

        InitItems()
        InitDataProvider()

        SetToolTips()

        ' Help is tied to the online documentation only while a backend connection exists.
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            hlpWorkbook.HelpNamespace = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(BExTopic.AnalysisInWorkbookProperties, "")
            hlpWorkbook.SetHelpNavigator(Me, HelpNavigator.Topic)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the item list from the application's items. The list starts with no selection, so
    ''' both item buttons are disabled until the selection handler enables them.
    ''' </summary>
    Private Sub InitItems()
        Dim myItem As BExItem

        lbxItems.Items.Clear()

        For Each myItem In pApplication.Items
            lbxItems.Items.Add(myItem.Name)
        Next
        btnItemDelete.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
        btnItemDelete.ImageIndex = 10
        btnItemDelete.Enabled = False
        btnItemProperties.Text = BExAddInTexts.Properties
        btnItemProperties.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the data provider list from the application's data providers, disabling properties
    ''' and delete until a provider is selected.
    ''' </summary>
    Private Sub InitDataProvider()
        Dim myDataProvider As BExDataProvider

        lbxDataProvider.Items.Clear()

        For Each myDataProvider In pApplication.DataProviders
            lbxDataProvider.Items.Add(myDataProvider.Name)
        Next
        btnDPCreate.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
        btnDPCreate.ImageIndex = 416
        btnDPDelete.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
        btnDPDelete.ImageIndex = 10
        btnDPDelete.Enabled = False
        btnDPProp.Text = BExAddInTexts.Properties
        btnDPProp.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads themes from the backend, lists them with the name as both key and text, and selects
    ''' the one matching the workbook's theme.
    ''' </summary>
    Private Sub InitThemes()
        Dim myIndex As Integer

        lbxTheme.Items.Clear()

        BExThemes.LoadFromBackend()
        For Each myEntry As String In BExThemes.Themes
            Dim myTheme As BExTheme = BExThemes.Theme(myEntry)
            myIndex = lbxTheme.Items.Add(New ComboBoxEntry(myTheme.Name, myTheme.Name))
            If myTheme.Name = pApplication.Properties.Theme Then
                lbxTheme.SelectedIndex = myIndex
            End If
        Next

        ' Checks the radio button that matches the stored style update mode; cmdOk reads these
        ' buttons back.
        Select Case pApplication.Properties.StyleUpdateMode
            Case BExApplicationProperties.BExStyleUpdateMode.AddNewStyles
                rdbAddNewStyles.Checked = True
            Case BExApplicationProperties.BExStyleUpdateMode.UpdateAlways
                rdbUpdateAlways.Checked = True
            Case BExApplicationProperties.BExStyleUpdateMode.Inactive
                rdbInactive.Checked = True
        End Select

        ' Without theme authorization, apply, delete and save are disabled; creating a theme on
        ' the frontend stays possible.
        If Not BExThemes.Authorized Then
            btnApply.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a two-column table so the combo box shows localized text while its value is the
    ''' transfer mode.
    ''' </summary>
    Private Sub InitTransferMode()
        Dim myTable As DataTable = New DataTable()
        myTable.Columns.Add("Name")
        myTable.Columns.Add("Text")
        ' Column types are changed here, before any row is added, since a DataTable column's type
        ' cannot be changed once it holds data.
        myTable.Columns("Name").DataType = GetType(BExApplication.BExTransferMode)
        myTable.Columns("Text").DataType = GetType(String)
        Dim myRow As DataRow = myTable.NewRow()
        myRow("Name") = BExApplication.BExTransferMode.TransferBeforeNavigation
        myRow("Text") = BExAddInTexts.TranferBeforeNavigation
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow("Name") = BExApplication.BExTransferMode.AskWehtherToTransferBeforeNavigation
        myRow("Text") = BExAddInTexts.AskWehtherToTransferBeforeNavigation
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow("Name") = BExApplication.BExTransferMode.DoNotTransferBeforeNavigation
        myRow("Text") = BExAddInTexts.DoNotTransferBeforeNavigation
        myTable.Rows.Add(myRow)

        cmbTransferMode.DataSource = myTable
        cmbTransferMode.DisplayMember = "Text"
        cmbTransferMode.ValueMember = "Name"
        ' Selecting by value picks the row whose Name equals the workbook's current transfer
        ' mode. The column holds its values as Integer, so the mode is given as one.
        cmbTransferMode.SelectedValue = CInt(pApplication.Properties.TransferMode)
    End Sub

    ''' <summary>
    ''' Copies the stored workbook properties into the controls. Errors are handled here so the
    ''' constructor can go on.
    ''' </summary>
    Protected Sub InitializeSettings()
        Try
            chxProcessVariableOnRefresh.Checked = pApplication.Properties.ProcessVariableOnRefresh
            chxProtectWB.Checked = pApplication.Properties.ProtectWB
            chxRefreshWBOnOpen.Checked = pApplication.Properties.RefreshWBOnOpen

            txtWorkbookID.Text = pApplication.WorkbookID

            ' The stored password fills both boxes, so OK passes the match check unless the user
            ' edits one of them.
            txtPassword.Text = pApplication.Properties.Password
            txtConfirmPassword.Text = pApplication.Properties.Password

            If chxProtectWB.Checked = True Then
                grpPassword.Enabled = True
            Else
                grpPassword.Enabled = False
            End If
            cbxAllowDragAndDrop.Checked = pApplication.Properties.AllowDragAndDrop
            txtRefreshMacro.Text = Trim(pApplication.Properties.ExitMacroOnRefresh)
            ' The exit radio button is checked when a non-blank exit macro is stored, and its
            ' change handler then enables the macro box.
            rdbRefreshExit.Checked = Not (Trim(pApplication.Properties.ExitMacroOnRefresh) = "")
        Catch myBExConnectionLostException As BExApplication.BExConnectionLostException
            ' As in cmdOk, a lost connection is only stored on Tag.
            Me.Tag = myBExConnectionLostException
        Catch Ex As Exception
            BExXMessage.RaiseXMessage(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Allows saving when protection is off; when on, the password must be non-blank after trimming
    ''' and equal to the confirmation. For example, "abc" with "abc" passes, while "   " fails with
    ''' the same mismatch message.
    ''' </summary>
    Private Function IsPasswordOK() As Boolean
        If chxProtectWB.Checked = True Then
            If Not (Trim(txtPassword.Text) = "") AndAlso txtPassword.Text = txtConfirmPassword.Text Then
                Return True
            Else
                MsgBox(BExAddInTexts.PasswordsDoNotMatch, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
                Return False
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Properties and delete are enabled only while a data provider is selected; the Init routine
    ''' clears the selection and so disables them.
    ''' </summary>
    Private Sub lbxDataProvider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxDataProvider.SelectedIndexChanged
        If Not (lbxDataProvider.SelectedItem Is Nothing) Then
            btnDPProp.Enabled = True
            btnDPDelete.Enabled = True
        Else
            btnDPProp.Enabled = False
            btnDPDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule for the item buttons.
    ''' </summary>
    Private Sub lbxItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxItems.SelectedIndexChanged
        If Not (lbxItems.SelectedItem Is Nothing) Then
            btnItemProperties.Enabled = True
            btnItemDelete.Enabled = True
        Else
            btnItemProperties.Enabled = False
            btnItemDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Shared by both radio buttons, so the macro box is enabled exactly while the exit option is
    ''' checked.
    ''' </summary>
    Private Sub OnRefreshExitChanged()
        txtRefreshMacro.Enabled = rdbRefreshExit.Checked
    End Sub

    Private Sub SetToolTips()
        ' Explains through a tooltip why the macro button cannot act when the VBA project is not
        ' accessible.
        If pApplication.HasMacrosAttached = BExExcelApplication.BExHasMacrosAttached.NoAccessToProject Then
            ttpWorkbookProperties.SetToolTip(cmdRemoveMacros, BExAddInTexts.NoAccessToVBProjectOfTheWorkbook)
        Else
            ttpWorkbookProperties.SetToolTip(cmdRemoveMacros, "")
        End If

        ttpWorkbookProperties.SetToolTip(btnApply, BExAddInTexts.ReadStylesFromWorkbookAndWriteItToSelectedTheme)
        ttpWorkbookProperties.SetToolTip(btnDelete, BExAddInTexts.DeleteTheSelecetedTheme)
        ttpWorkbookProperties.SetToolTip(btnNew, BExAddInTexts.CreateANewThemeOnTheFrontend)
        ttpWorkbookProperties.SetToolTip(btnSave, BExAddInTexts.SaveTheThemeCollectionToTheBW)
    End Sub

    ''' <summary>
    ''' List entry pairing a lookup key with display text; ToString returns the text, so the list
    ''' box shows the text while handlers read the key.
    ''' </summary>
    Private Class ComboBoxEntry

        Private pKey As Object
        Private pText As String

        Public ReadOnly Property Key() As Object
            Get
                Return pKey
            End Get
        End Property

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        Public Overrides Function ToString() As String
            Return pText
        End Function

    End Class
End Class
