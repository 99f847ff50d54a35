' Holds the logic shared by the publish commands: a visibility rule and a Publish function that
' sends a saved, reusable query to one of three targets. Subclasses only choose the target in
' ExecuteCommand. They inherit Init, which marks the command as not undoable, not changing,
' needing no selection and forcing execution.
Imports dramevel.bi.et
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common

Friend Class QDbCommandPublish
    Inherits QDbCommandBase
    Protected Enum Target
        Role
        Portal
        Broadcaster
    End Enum


    Protected Overrides Sub Init()
        Init("Publish", QDgConstants.IconId.Nil, "", "Publish")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pIsUndoable = False
        Me.pIsChanging = False
        Me.pIsContextDependent = False
        Me.pMultiselectType = QDeMultiselect.NoSelectNeeded
        Me.pIsForcingExecution = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean = False


        If Me.CurrentQuery Is Nothing Then
            Me.SetVisibility(True, False, iForce)
        Else
            ' lOne is 0 for an empty or new query and 1 otherwise, so the second flag is True only
            ' for a saved, non-empty query.
            Dim lOne As Integer = If(Me.CurrentQuery.IsEmptyQuery OrElse Me.CurrentQuery.IsNew, 0, 1)
            lVisible = lOne <> 0
            Me.SetVisibility(True, lVisible, iForce)
        End If
    End Sub

    Protected Function Publish(ByVal iTarget As Target) As Boolean
        Dim lQuery As QDbQuery = Nothing
        Dim lOSServices As IOSServicesProvider = Nothing

        ' Fetch current query
        Dim lFolderResult As New OSCreateFolderRefResult
        lQuery = Me.CurrentQuery

        ' A query that is not reusable, or not yet saved, skips the Select block, and the function
        ' returns its default False.
        If lQuery.Reusable AndAlso Not lQuery.IsNew Then
            Select Case iTarget
                Case Target.Role
                    ' using new coupling for role transport
                    lOSServices = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.FileSystem)
                    ' The role target uses the file-system open/save provider to create a
                    ' reference to the query in the Types folder view, using its GenUniId and
                    ' plain resolved text. Success is reported through ReferenceCreated.
                    lFolderResult = lOSServices.CreateObjectRefInFolder(BExObjects.BExObjectType.Query, lQuery.GenUniId, lQuery.Text.ValueResolvedPlain, OSFolderView.Types, Nothing, "")
                    Return lFolderResult.ReferenceCreated
                Case Target.Portal
                    ' Both the portal and the broadcaster targets open the broadcaster for the
                    ' query name in a browser. The portal case also passes the wizard-start and
                    ' distribution-type parameters.
                    Return BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjects.BExObjectType.Query, lQuery.Name.Value, "START_WIZARD=X&DISTRIBUTION_TYPE=PCD_EXPORT")
                Case Target.Broadcaster
                    Return BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjects.BExObjectType.Query, lQuery.Name.Value, "")
            End Select

        End If


    End Function


End Class
