Imports SAP.Connector
Imports dramevel.bi.et.Communication

' ''' <summary>
' ''' This class provides methods to create calculated key figures.
' ''' </summary>
Friend Class QDbCommandNewCalculated
    Inherits QDbCommandNewBase

    Private mBackendCheck As Boolean = True ' to store wether auth. checks have already be done
    Private mCreateCKFAuthtyCheck As Integer = 0 ' stores the result of authority check for create CKF

    Protected Overrides Sub Init()
        Init("NewCalculated", QDgConstants.IconId.Nil, "247", "New calculated keyfigure")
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

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lView As IQDView = CurrentCommandContext.FirstView
        Dim lModel As IQDDisplayable = lView.ModelObject
        Dim lIndex As Integer = 0
        Dim lInfoProvider As QDbInfoProvider = mApplicationData.InfoProvider
        Dim lCalculatedKeyfigures As QDcElementMeta = lInfoProvider.CalculatedKeyfigures
        Dim lCalculatedKeyfigure As QDbCalculatedKeyfigure

        ' Without a calculated key figure group there is nothing to insert into, yet the
        ' command still reports success.
        If lCalculatedKeyfigures Is Nothing Then Return True

        ' The group is loaded before the insert, so the expand of the next refresh finds it loaded and no
        ' load thread adds to it while it is displayed.
        lCalculatedKeyfigures.GetValues()

        If TypeOf (lModel) Is QDbElement Then
            ' The new key figure goes right after the selected element: selected at index 2
            ' gives position 3. For a selection that is not a QDbElement, the position stays
            ' 0.
            lIndex = lCalculatedKeyfigures.IndexOf(CType(lModel, QDbElement)) + 1
        End If
        lCalculatedKeyfigure = New QDbCalculatedKeyfigure()
        lCalculatedKeyfigure.InfoProvider = lInfoProvider
        lCalculatedKeyfigure.Changed = True
        ' The name is generated before the key figure is inserted into the group.
        lCalculatedKeyfigure.Name.Generate(mApplicationData)
        lCalculatedKeyfigures.ExpandOnNextRefresh = True
        lCalculatedKeyfigures.Insert(lIndex, lCalculatedKeyfigure)
        lCalculatedKeyfigure.EditOnNextRefresh = CurrentCommandContext.AreaType
        ' Count equals 1 only when this insert filled an empty group.
        If lCalculatedKeyfigures.Count = 1 Then
            ' just one CalculatedKeyfigure, so the group node disappear
            ' note: needed for UserResource 196230 2005
            lInfoProvider.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        End If

        Return True
    End Function

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The backend authorization check runs only once per command instance. Its return code
        ' is cached, so later updates reuse it until the command is recreated.
        If mBackendCheck Then
            CommunicationFactory.RZX0.rszxComponentAuthtyCheck("", "", "", "", QDgEnum.ToAbap(QDeElementType.CalculatedKeyfigure), "01", mCreateCKFAuthtyCheck)
            mBackendCheck = False
        End If
        ' Only return code 0 leads to the normal visibility update. Any other code just
        ' disables the command.
        If mCreateCKFAuthtyCheck = 0 Then
            MyBase.UpdateVisibleState(iCommandContext)
        Else
            MyBase.Enabled = False
        End If
    End Sub
End Class
