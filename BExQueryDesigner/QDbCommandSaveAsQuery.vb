Option Strict On
Option Explicit On


''' --------------------------------------------------------------------------------
''' <summary>
''' Command for saving the query as a new query.
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandSaveAsQuery
    Inherits QDbCommandSaveAsElement


    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        Init("SaveAsQuery", QDgConstants.IconId.SaveAs, "538", "Save As...")
        ' The tooltip is set after Init, so it replaces whatever tooltip Init assigned.
        Me.pToolTip = QDgGlobal.TextPool("114", "Save Query As...")
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' constructs the command.
    ''' </summary>
    ''' <param name="iApplicationData">The application data.</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        Me.pContextChangedForce = True
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' copy constructor
    ''' </summary>
    ''' <param name="iCommand">instance used for copy</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' executes the save as new query command
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lDialogResult As DialogResult
        Dim lResult As Boolean = False
        Dim lMessage As String = ""

        ' The focused area is recorded before DeselectCurrentView clears the view.
        If Not Me.View Is Nothing AndAlso Not Me.View.DisplayContext Is Nothing AndAlso Not Me.ApplicationData Is Nothing Then
            ApplicationData.mLastFocusArea = Me.View.DisplayContext.AreaType
        End If
        DeselectCurrentView()
        ' The custom context is fixed on the current query before the check and the save run.
        pCustomCommandContext = CalculateContext(CurrentQuery)
        lResult = CurrentQuery.Check()
        ' Check messages are displayed whatever the check result is.
        QDbMessageManager.CheckQuery(CurrentQuery, ApplicationData.MainWindow, False, True)
        ' For a query that fails the check, the user is asked to confirm. Answering No counts
        ' as success, so declining is not reported as an error.
        If lResult = False Then
            lMessage = QDgGlobal.TextPool("594", "&1 '&2' is not correct.", _
                New String() {CurrentQuery.Description(QDeDescriptionType.ObjectName), CurrentQuery.Name.Value})
            lMessage += QDgGlobal.TextPool("595", "Do you want to save nevertheless?")
            lDialogResult = QDgGlobal.MessageBox(lMessage, "Save", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            If lDialogResult = DialogResult.Yes Then
                lResult = MyBase.ExecuteCommand()
            Else
                'it's not an error if check goes wrong and we are asked to save
                lResult = True
            End If
        Else
            lResult = MyBase.ExecuteCommand()
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iForce">force update</param>
    ''' <remarks>Overrides default behavior</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
        Else
            ' Save as is enabled only for a query that is not initial.
            SetVisibility(True, Not CurrentQuery.IsInitial, iForce)
        End If
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iCommandContext">command context
    ''' </param>
    ''' <remarks>Overrides default behavior</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The context is ignored, and the same rule as the parameterless overload applies.
        UpdateVisibleState(False)
    End Sub

End Class
