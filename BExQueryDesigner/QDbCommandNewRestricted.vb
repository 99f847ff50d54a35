Imports SAP.Connector
Imports dramevel.bi.et.Communication

''' --- Begin History ----------------------------------------------------------------------------
''' 08.04.2008 Bug 202555 Daten vom Backend holen
''' --- End History ------------------------------------------------------------------------------
Friend Class QDbCommandNewRestricted
    Inherits QDbCommandNewBase

    Private mBackendCheck As Boolean = True ' to store wether auth. checks have already be done
    Private mCreateRKFAuthtyCheck As Integer = 0 ' stores the result of authority check for create RKF

    Protected Overrides Sub Init()
        Init("NewRestricted", QDgConstants.IconId.Nil, "246", "New restricted keyfigure")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsContextDependent = True
        pIsChanging = True
        pIsThreaded = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute Command006: NewRestricted<br/>
    ''' NewRestricted creates a new restricted keyfigure
    ''' </summary>
    ''' <returns>True if execute is successful</returns>
    ''' <remarks>
    ''' History:
    ''' 08.04.2008 Bug 202555 Daten vom Backend holen
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        ' Creates a restricted key figure in the InfoProvider's restricted key figure group.
        Dim lView As IQDView = CurrentCommandContext.FirstView
        Dim lModel As IQDDisplayable = lView.ModelObject
        Dim lIndex As Integer = 0
        Dim lInfoProvider As QDbInfoProvider = mApplicationData.InfoProvider
        Dim lRestrictedKeyfigures As QDcElementMeta = lInfoProvider.RestrictedKeyfigures
        Dim lRestrictedKeyfigure As QDbRestrictedKeyfigure

        ' Without a restricted key figure group there is nothing to insert into, yet success
        ' is still reported.
        If lRestrictedKeyfigures Is Nothing Then Return True

        ' The group is loaded before the insert, so the expand of the next refresh finds it loaded and no
        ' load thread adds to it while it is displayed.
        lRestrictedKeyfigures.GetValues()

        If TypeOf (lModel) Is QDbElement Then
            ' Inserts right after the selected element: selected at index 4 gives position 5.
            ' For a selection that is not a QDbElement, the position stays 0.
            lIndex = lRestrictedKeyfigures.IndexOf(CType(lModel, QDbElement)) + 1
        End If
        lRestrictedKeyfigure = New QDbRestrictedKeyfigure
        lRestrictedKeyfigure.InfoProvider = lInfoProvider
        lRestrictedKeyfigure.Changed = True
        ' The name is generated before the key figure is inserted.
        lRestrictedKeyfigure.Name.Generate(mApplicationData)
        lRestrictedKeyfigures.ExpandOnNextRefresh = True
        ' Besides ExpandOnNextRefresh, the group is also expanded at once before the insert.
        lRestrictedKeyfigures.Expanded(QDeAreaType.Nil) = True
        lRestrictedKeyfigures.Insert(lIndex, lRestrictedKeyfigure)
        ' Count equals 1 only when this insert filled an empty group.
        If lRestrictedKeyfigures.Count = 1 Then
            ' just one ResctrictedKeyfigure, so the group node disappear
            ' note: needed for UserResource 196230 2005
            lInfoProvider.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        End If
        ' Edit mode is requested after the possible InfoProvider redisplay.
        lRestrictedKeyfigure.EditOnNextRefresh = CurrentCommandContext.AreaType

        Return True
    End Function

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The backend authorization check runs only once per command instance. The cached
        ' return code is reused on every later update.
        If mBackendCheck Then
            CommunicationFactory.RZX0.rszxComponentAuthtyCheck("", "", "", "", QDgEnum.ToAbap(QDeElementType.RestrictedKeyfigure), "01", mCreateRKFAuthtyCheck)
            mBackendCheck = False
        End If
        ' Only return code 0 leads to the normal visibility update. Any other code just
        ' disables the command.
        If mCreateRKFAuthtyCheck = 0 Then
            MyBase.UpdateVisibleState(iCommandContext)
        Else
            MyBase.Enabled = False
        End If
    End Sub

End Class
