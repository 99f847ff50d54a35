Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl

''' <summary>Deletes a <see cref="QDbQuery"/> instance.</summary>
Friend Class QDbCommandDeleteQuery
    Inherits QDbCommandDelete

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("DeleteQuery", QDgConstants.IconId.DeleteQuery, "011", _
             "Delete")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pToolTip = QDgGlobal.TextPool("027", "Delete Query")
        pIsUndoable = False
        ' This turns off the context dependency the base delete command switches on, so the
        ' command is not tied to the views the user has selected.
        pIsContextDependent = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim succeeded As Boolean
        Dim isLastLoadedQuery As Boolean
        Dim query As QDbQuery
        Dim loadInfo As QDsLoadInfo
        Dim ok As Boolean

        query = ApplicationData.Query
        loadInfo = ApplicationData.LoadInfo

        If query IsNot Nothing AndAlso query IsNot QDbQuery.Empty Then 'Is there a query to be deleted?
            If Not loadInfo.QueryUid = "" AndAlso loadInfo.QueryUid = query.Uid Then
                ok = True
            ElseIf Not loadInfo.QueryGenUniId = "" AndAlso loadInfo.QueryGenUniId = query.GenUniId Then
                ok = True
            ElseIf Not loadInfo.QueryName = "" AndAlso loadInfo.QueryName = query.Name.Value Then
                ok = True
            Else
                ok = False
            End If
            isLastLoadedQuery = ok

            DeselectCurrentView()
            pCustomCommandContext = CalculateContext(query)
            succeeded = MyBase.ExecuteCommand()
            If succeeded Then
                loadInfo.Deleted = isLastLoadedQuery
                ApplicationData.LoadInfo = loadInfo
                query.ReleaseAccessLevel(QDeAccess.None)
                ApplicationData.Query = QDbQuery.Empty
                ApplicationData.SyncLoadInfoProvider(String.Empty)
                ApplicationData.Query.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
            End If
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & _
                 "- Delete called on empty query, this should not be possible", "")
        End If

        Return succeeded
    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
        Else
            Dim isEnabled As Boolean = Not CurrentQuery.IsInitial AndAlso _
              CurrentQuery.AccessAllowed >= QDeAccess.Write
            SetVisibility(True, isEnabled, iForce)
        End If
    End Sub

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        UpdateVisibleState(False)
    End Sub

End Class
