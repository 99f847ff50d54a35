' A user control for choosing, creating, changing and deleting an entry of the application's
' DataProviders collection by name, and for keeping a description of that provider's query and
' InfoCube. SetSettings must run first: it stores the application, fills the name list, creates
' pQueryDescription and loads values from a BExParameter. ApplySettings later writes the chosen
' name and the four description fields back under fixed keys at index 0. The create and change
' paths hand pQueryDescription to helper classes, and changes are announced through
' DataProviderChanged so the host can refresh what depends on the provider.
Option Explicit On 

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.BExOpenSaveServices

Partial Public Class BExDataProviderDisplay

    ''' <summary>
    ''' Builds the designer controls and attaches the button icons; the name list and query
    ''' description stay empty until SetSettings is called.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf der InitializeComponent() hinzu.
        AddIcons()
    End Sub

    ''' <summary>
    ''' Has no arguments, so handlers read DataProviderName themselves. It is raised on text change,
    ''' on selection change, after a create, after a delete, and after a change that alters the
    ''' query.
    ''' </summary>
    Public Event DataProviderChanged()

    ''' <summary>
    ''' Set only in SetSettings; create, change and delete all use it, so they need SetSettings to
    ''' have run.
    ''' </summary>
    Private pApplication As BExApplication
    ''' <summary>
    ''' Holds the query technical name, its display text and the InfoCube key and text.
    ''' ChangeDataProvider compares ObjTechName before and after the helper call to tell whether the
    ''' query changed.
    ''' </summary>
    Private pQueryDescription As OSObjectInformation

#Region "  Properties                                                         "
    ''' <summary>
    ''' Works on the combo box text, not the selected item, so a typed name that is not in the list
    ''' is returned as it stands.
    ''' </summary>
    Public Property DataProviderName() As String
        Get
            Return cbxDataProviderName.Text
        End Get
        Set(ByVal Value As String)
            cbxDataProviderName.Text = Value
        End Set
    End Property

#End Region

#Region "  Controls                                                           "
    ''' <summary>
    ''' The indexes point into the shared small image list, so the buttons show whatever images sit
    ''' at those positions.
    ''' </summary>
    Private Sub AddIcons()
        cmdDataProviderCreate.ImageList = BExSharedImageList.SmallImageList
        cmdDataProviderCreate.ImageIndex = 416
        cmdDataProviderChange.ImageList = BExSharedImageList.SmallImageList
        cmdDataProviderChange.ImageIndex = 16
        cmdDataProviderDelete.ImageList = BExSharedImageList.SmallImageList
        cmdDataProviderDelete.ImageIndex = 341
    End Sub
    ''' <summary>
    ''' Shows the whole current name as a tooltip, so a name wider than the box can still be read.
    ''' </summary>
    Private Sub cbxDataProviderName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDataProviderName.MouseHover
        If Not cbxDataProviderName.Text Is Nothing Then ttpDataProv.SetToolTip(Me.cbxDataProviderName, cbxDataProviderName.Text)
    End Sub
    ''' <summary>
    ''' Choosing an item can also fire TextChanged, so listeners may get DataProviderChanged more
    ''' than once for one choice.
    ''' </summary>
    Private Sub cbxDataProviderName_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDataProviderName.SelectedValueChanged
        RaiseEvent DataProviderChanged()
        DPChanged()
    End Sub
    Private Sub cmdDataProviderCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataProviderCreate.Click
        CreateDataprovider()
    End Sub
    Private Sub cmdDataProviderChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataProviderChange.Click
        ChangeDataProvider()
    End Sub
    Private Sub cmdDataProviderDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataProviderDelete.Click
        DeleteDataprovider()
    End Sub

    ''' <summary>
    ''' Requires SetSettings first, because pQueryDescription is created there. An empty name clears
    ''' all four description fields first, so for a blank name the query and InfoCube keys are saved
    ''' as empty strings rather than keeping old values.
    ''' </summary>
    Friend Sub ApplySettings(ByVal iParameter As api.BExParameter)

        iParameter.Add("DATA_PROVIDER", 0, Me.DataProviderName)
        If Me.DataProviderName = "" Then
            pQueryDescription.ObjTechName = ""
            pQueryDescription.ObjText = ""
            pQueryDescription.AttributeKey = ""
            pQueryDescription.AttributeText = ""
        End If
        iParameter.Add("DISPLAY_QUERY_NAME", 0, Me.pQueryDescription.ObjTechName)
        iParameter.Add("DISPLAY_QUERY_DESCRIPTION", 0, Me.pQueryDescription.ObjText)
        iParameter.Add("INFOCUBE", 0, Me.pQueryDescription.AttributeKey)
        iParameter.Add("DISPLAY_INFO_CUBE_DESCRIPTION", 0, Me.pQueryDescription.AttributeText)
    End Sub
#End Region

#Region "  Changing data                                                      "
    Private Sub ChangeDataProvider()
        Dim lOldQuery As String
        Dim lDataProvider As BExDataProvider
        Try
            lOldQuery = Me.pQueryDescription.ObjTechName
            ' The helper gets the current name and pQueryDescription, and the comparison that
            ' follows depends on it updating ObjTechName when a different query is chosen.
            lDataProvider = BExChangeDataProvider.ChangeDataProvider(Me, Me.pApplication, cbxDataProviderName.Text, Me.pQueryDescription)

            'Wenn die Abfrage sich geändert hat
            If lOldQuery <> Me.pQueryDescription.ObjTechName Then
                DPChanged()
                'It is necessary to refresh all metadata, variables and hierarchies which may belong
                'to this DataProvider, because a new DataProvider is created.
                RaiseEvent DataProviderChanged()
            End If

        Catch eConnectionLost As BExApplication.BExConnectionLostException
            ' A lost connection closes the whole dialog before the server error is shown, instead
            ' of leaving it open on a dead session.
            Me.ParentForm.Hide()
            Me.ParentForm.Close()
            BExTools.ShowServerErrorBox(eConnectionLost)

        Catch ex As ThreadAbortException
            ' Thread aborts are passed on rather than shown as a message box.
            Throw ex
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CreateDataprovider()
        Dim lDataProvider As BExDataProvider
        Dim lEDP As BExDataProvider
        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            ' A result of Nothing means no provider was created, and the list and selection are
            ' left untouched.
            lEDP = BexCreateDataprovider.CreateNewDataProvider(Me, Me.pApplication, cbxDataProviderName.Text, Me.pQueryDescription)
            If Not lEDP Is Nothing Then
                'Baue Dataproviderliste neu auf:
                cbxDataProviderName.Items.Clear()
                ' The list is rebuilt from the collection so it includes the new entry. The
                ' trailing empty item lets the user choose no provider, and selecting the new name
                ' fires the combo box change events as well.
                For Each lDataProvider In Me.pApplication.DataProviders
                    cbxDataProviderName.Items.Add(lDataProvider.Name)
                Next
                cbxDataProviderName.Items.Add("")
                cbxDataProviderName.SelectedItem = lEDP.Name
                DPChanged()
                'It is necessary to refresh all metadata, variables and hierarchies which may belong
                'to this DataProvider, because a new DataProvider is created.
                RaiseEvent DataProviderChanged()
            End If

        Catch eConnectionLost As BExApplication.BExConnectionLostException
            Me.ParentForm.Hide()
            Me.ParentForm.Close()
            BExTools.ShowServerErrorBox(eConnectionLost)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub DeleteDataprovider()
        Dim lDataProvider As BExDataProvider
        ' Removal goes by the typed name. An empty name only shows the "does not exist" text and
        ' changes nothing.
        If cbxDataProviderName.Text <> "" Then
            ' Only the collection entry is removed here; pQueryDescription keeps its values until
            ' the name becomes empty and ApplySettings runs.
            Me.pApplication.DataProviders.Remove(cbxDataProviderName.Text)
            cbxDataProviderName.Items.Clear()
            For Each lDataProvider In Me.pApplication.DataProviders
                cbxDataProviderName.Items.Add(lDataProvider.Name)
            Next
            cbxDataProviderName.Items.Add("")

            RaiseEvent DataProviderChanged()
        Else

            MsgBox(BExAddInTexts.DataProviderDoesNotExist(""), MsgBoxStyle.OkOnly)
        End If
    End Sub
    Private Sub DPChanged()
        Try
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' TextChanged also fires while typing, so each keystroke that changes the name raises
    ''' DataProviderChanged.
    ''' </summary>
    Private Sub DPChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDataProviderName.TextChanged
        RaiseEvent DataProviderChanged()
        DPChanged()
    End Sub

#End Region

#Region "  Reading data                                                       "

#End Region

#Region "  SetSettings                                                        "
    ''' <summary>
    ''' Screen readers get the same texts that SetTooltips shows.
    ''' </summary>
    Private Sub SetAccessibleRoles()

        Me.cmdDataProviderChange.AccessibleName = BExAddInTexts.ChangeDataProvider()
        Me.cmdDataProviderChange.AccessibleRole = AccessibleRole.PushButton

        Me.cmdDataProviderCreate.AccessibleName = BExAddInTexts.CreateDataProvider()
        Me.cmdDataProviderCreate.AccessibleRole = AccessibleRole.PushButton

        Me.cmdDataProviderDelete.AccessibleName = BExAddInTexts.DeleteDataProvider()
        Me.cmdDataProviderDelete.AccessibleRole = AccessibleRole.PushButton
    End Sub


    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As api.BExParameter)
        Dim lDataProvider As BExDataProvider
        Dim lEDP As BExDataProvider

        ' Assigning the text and the list below can fire TextChanged, and so DataProviderChanged,
        ' while the control is still being set up.
        Me.pApplication = iItem.Application

        Me.cbxDataProviderName.Text = ""

        'Baue Dataproviderliste auf:
        Me.cbxDataProviderName.Items.Clear()
        For Each lDataProvider In Me.pApplication.DataProviders
            Me.cbxDataProviderName.Items.Add(lDataProvider.Name)
        Next
        Me.cbxDataProviderName.Items.Add("")
        Me.pQueryDescription = New OSObjectInformation()
        ' Each call starts a fresh description typed as a query, so nothing carries over from an
        ' earlier call.
        Me.pQueryDescription.ObjType = BExObjects.BExObjectType.Query
        If iParameter.Item("DATA_PROVIDER", 0) <> "" Then
            ' A stored provider name is used only when it is not empty; otherwise the box stays
            ' blank.
            Me.cbxDataProviderName.Text = iParameter.Item("DATA_PROVIDER", 0)
        End If
        lEDP = Me.pApplication.DataProviders.Item(Me.cbxDataProviderName.Text)
        If Not lEDP Is Nothing Then
            ' Each field is guarded on its own, so a NullReferenceException in one lookup does not
            ' skip the others. The trace tag shows which block failed.
            Try
                Me.pQueryDescription.ObjTechName = lEDP.Query
            Catch eNothing As NullReferenceException
                Trace.WriteLine("BExDataProviderDisplay.New1")
            End Try
            Try
                ' The display text is the query name in brackets, for example Q1 gives "[Q1]".
                Me.pQueryDescription.ObjText = "[" & lEDP.Query & "]"
            Catch eNothing As NullReferenceException
                Trace.WriteLine("BExDataProviderDisplay.New2")
            End Try
            Try
                Me.pQueryDescription.AttributeKey = lEDP.InfoCube
                Me.pQueryDescription.AttributeText = lEDP.InfoCubeText
            Catch eNothing As NullReferenceException
                Trace.WriteLine("BExDataProviderDisplay.New3")
            End Try
        End If
        ' These four assignments always run and overwrite the values just taken from the provider,
        ' so the stored parameters win, even when they are empty.
        Me.pQueryDescription.AttributeKey = iParameter.Item("INFOCUBE", 0)
        Me.pQueryDescription.AttributeText = iParameter.Item("DISPLAY_INFO_CUBE_DESCRIPTION", 0)
        Me.pQueryDescription.ObjTechName = iParameter.Item("DISPLAY_QUERY_NAME", 0)
        Me.pQueryDescription.ObjText = iParameter.Item("DISPLAY_QUERY_DESCRIPTION", 0)

        Me.lblDataProvider.Text = BExAddInTexts.DataProvider()
        Me.SetTooltips()
        Me.SetAccessibleRoles()

    End Sub

    Private Sub SetTooltips()
        Me.ttpDataProv.SetToolTip(Me.cmdDataProviderChange, BExAddInTexts.ChangeDataProvider())
        Me.ttpDataProv.SetToolTip(Me.cmdDataProviderDelete, BExAddInTexts.DeleteDataProvider())
        Me.ttpDataProv.SetToolTip(Me.cmdDataProviderCreate, BExAddInTexts.CreateDataProvider())
    End Sub


    ''' <summary>
    ''' The picture boxes work as extra buttons, and they react only to a left-button release.
    ''' </summary>
    Private Sub pcbChangeDataProvider_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcbChangeDataProvider.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.ChangeDataProvider()
        End If
    End Sub

    Private Sub pcbCreateDataprovider_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcbCreateDataprovider.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.CreateDataprovider()
        End If
    End Sub

    Private Sub pcbDeleteDataprovider_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcbDeleteDataprovider.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.DeleteDataprovider()
        End If
    End Sub

#End Region

End Class
