' Saves the query that is currently open as a whole. ExecuteCommand remembers the focused area,
' deselects the view and builds a custom context from the current query. It then runs the query
' check and hands over to the element save of the base class, asking first if the check failed.
' The enabled state depends only on the current query, not on the selection.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


''' <summary>
''' QDbCommandSaveQuery:
''' Save the currently edited Query
''' </summary>
Friend Class QDbCommandSaveQuery
    Inherits QDbCommandSaveElement

#Region "Constructors"


    Protected Overrides Sub Init()
        Init("SaveQuery", QDgConstants.IconId.Save, "031", "Save")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pToolTip = QDgGlobal.TextPool("117", "Save Query")
        pMultiselectType = QDeMultiselect.NoSelectNeeded
        ' Reverses the context dependence the base Init switched on, so the command follows the
        ' open query rather than the selected view.
        Me.IsContextDependent = False
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region


    Protected Overrides Function ExecuteCommand() As Boolean
        Dim retvValue As Boolean = False
        Dim resChecks As String = ""
        Dim result As DialogResult

        'Workaround for 10191975 (not DEJ conform)
        If Me.View IsNot Nothing AndAlso Me.View.DisplayContext IsNot Nothing AndAlso Me.ApplicationData IsNot Nothing Then
            ' Records the focused area before the current view is deselected.
            Me.ApplicationData.mLastFocusArea = Me.View.DisplayContext.AreaType
        End If
        DeselectCurrentView()

        ' Set before the base save runs, so that the base class works with a context built from
        ' the query.
        pCustomCommandContext = CalculateContext(MyBase.CurrentQuery)

        retvValue = MyBase.CurrentQuery.Check
        ' Check messages are handed to the message manager whether or not the check passed.
        dramevel.bi.et.QueryDesigner.QDbMessageManager.CheckQuery(MyBase.CurrentQuery, Me.ApplicationData.MainWindow, False, True)
        If Not retvValue Then
            resChecks = QDgGlobal.TextPool("594", "&1 '&2' is not correct.", _
                MyBase.CurrentQuery(QDeDescriptionType.ObjectName), MyBase.CurrentQuery.Name.Value)
            resChecks = resChecks & QDgGlobal.TextPool("595", "Do you want to save nevertheless?")
            result = QDgGlobal.MessageBox(resChecks, "Save", _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                 MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            ' Yes saves despite the failed check; No skips saving but still returns True, so the
            ' command counts as completed.
            If result = DialogResult.Yes Then
                retvValue = MyBase.ExecuteCommand()
            Else
                retvValue = True
            End If
        Else
            retvValue = MyBase.ExecuteCommand()
        End If
        ' Afterwards the current query becomes the new context model, whatever the outcome.
        pNewContextModel = MyBase.CurrentQuery
        Return retvValue
    End Function

    <System.Runtime.CompilerServices.IndexerName("Description")> _
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim retValue As String
            Select Case iDescriptionType
                Case QDeDescriptionType.StatusBar
                    retValue = QDgGlobal.TextPool("ZUQ", "&1 '&2' is beeing saved", _
                        MyBase.CurrentQuery(QDeDescriptionType.ObjectName), _
                        MyBase.CurrentQuery(QDeDescriptionType.Text))
                Case Else
                    retValue = MyBase.Description(iDescriptionType)
            End Select
            Return retValue
        End Get
    End Property

    '''<summary>Updates this Commandes Visible State.</summary>
    '''<remarks>@see QDbCommand.UpdateVisibleState</remarks>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)

        Dim bEnabled As Boolean = False

        If MyBase.CurrentQuery Is Nothing Then
            'nothing is opened
            SetVisibility(True, False, iForce)
        Else
            ' Visible whenever a query exists, but enabled only if it is not empty and may be
            ' changed; with no query the command is visible and disabled.
            bEnabled = (Not MyBase.CurrentQuery.IsEmptyQuery AndAlso MyBase.CurrentQuery.IsChangeGranted)
            SetVisibility(True, bEnabled, iForce)
        End If

    End Sub

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The passed context is ignored, because the state depends only on the current query.
        UpdateVisibleState(False)
    End Sub

End Class
