' Creates a new query. The user picks an InfoProvider in the open dialog, and the backend checks
' authority to create a query on it. Only on a positive answer is the provider loaded
' synchronously and the designer reset. The reset requests an access level on the current query,
' returns the assistant to its start page, closes the flat, cell, condition and exception views,
' opens the sheet, filter and InfoProvider views, and resets the priority counters. The status-bar
' description announces the opening of an InfoProvider, and the no-argument visibility update
' shows and enables the command.
Imports SAP.Connector

Friend Class QDbCommandNewQuery
    Inherits QDbCommandOpen

    Protected Overrides Sub Init()
        Init("NewQuery", QDgConstants.IconId.NewQuery, "535", "New Query...")
        ' The tooltip is read with a different text key than the caption.
        pToolTip = QDgGlobal.TextPool("104", "New Query...")
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute: NewQuery - Create new Query
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    ''' <remarks>
    ''' History:
    ''' 16.09.2005 BUG#0000177232 Create new Query from Deleted Query is not possible
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lApplicationData As QDbApplicationData = mApplicationData
        Dim lPrompt As String = QDgGlobal.TextPool("128", "New query: Choose an InfoProvider first")
        ' using BUG#0000177232, 16.09.2005, begin
        Dim lInfoProviderName As String = lApplicationData.InfoProviderName
        Dim lQueryName As String
        ' using BUG#0000177232, 16.09.2005, end
        Dim lOk As Boolean

        ' An empty current provider name is replaced by a fixed name, so the dialog is never
        ' preset with an empty value.
        If lInfoProviderName = "" Then
            lInfoProviderName = "DALSEGNO"
        End If

        ' lOk is the dialog outcome and also the return value, so a cancelled dialog returns False
        ' while a refused authority check still returns True.
        lOk = OpenDialog(lPrompt, lQueryName, lInfoProviderName, common.BExObjects.BExObjectType.InfoProvider)
        If lOk Then
            Dim lPositive As Boolean
            Dim lRfcException As RfcException = Nothing
            Dim lReturnCode As Integer
            ' An RFC failure is not rethrown. The exception and an RFC error code are passed to
            ' GetServerError, which decides from both whether to go on.
            Try
                Communication.CommunicationFactory.RZX0.rszxComponentAuthtyCheck(lInfoProviderName, "", "", "", QDgEnum.ToAbap(QDeElementType.Query), "01", lReturnCode)
            Catch lException As RfcException
                lRfcException = lException
                lReturnCode = Communication.CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            lPositive = QDbMessageManager.GetServerError(lReturnCode, lRfcException)
            If lPositive Then
                ' The provider is loaded synchronously, so it is in place before the views below
                ' are closed and opened.
                lApplicationData.SyncLoadInfoProvider(lInfoProviderName)
                lApplicationData.Query.RequestAccessLevel(QDeAccess.Delete)
                MainWindow.oAssistant.CurrentPageIndex = QDeAssistantPage.Start
                CurrentCommandManager.DoViewCommand(QDeAreaType.Flat, QDeViewOpenMode.Close)
                CurrentCommandManager.DoViewCommand(QDeAreaType.CellNormal, QDeViewOpenMode.Close)
                CurrentCommandManager.DoViewCommand(QDeAreaType.Condition, QDeViewOpenMode.Close)
                CurrentCommandManager.DoViewCommand(QDeAreaType.Exception, QDeViewOpenMode.Close)
                CurrentCommandManager.DoViewCommand(QDeAreaType.Sheet, QDeViewOpenMode.Open)
                CurrentCommandManager.DoViewCommand(QDeAreaType.Filter, QDeViewOpenMode.Open)
                CurrentCommandManager.DoViewCommand(QDeAreaType.InfoProvider, QDeViewOpenMode.Open)

                QDbPriority.ResetCounters()
            End If
        End If

        Return lOk
    End Function

    ''' <summary>
    ''' Only the status-bar text is replaced; every other description type comes from the base open
    ''' command.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.StatusBar
                    Return QDgGlobal.TextPool("232", "Opening InfoProvider...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Updates the visible state for the NewQuery command.<br/>
    ''' Visibility and enabled state are dependent on the current context or selection.
    ''' </summary>
    ''' <param name="iForce"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal Optional iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
End Class
