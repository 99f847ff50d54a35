' A user control that holds six task-bar boxes. At construction it gives them one shared image
' list and fills their captions from the text pool. InitCommands hands every box the same
' application command collection. A click on an item in any box except the details box raises
' ExecuteCommand with that item's command, so the host runs it. After InitCommandManager supplies
' a manager, each context change rewrites the element box title and the first details item from
' the selected views.
Imports System.Windows.Forms.Design
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Friend Class QDuTaskBar
    Inherits UserControl
    Implements IQDControl

    Sub New()
        MyBase.New()

        InitializeComponent()
        ' Runs after InitializeComponent so that the boxes already exist when their image lists
        ' and captions are assigned.
        OnNew()
    End Sub

    Public Event ExecuteCommand(ByVal iSender As Object, ByVal iCommand As QDbCommandBase)

    Protected Sub OnExecuteCommand(ByVal iCommand As QDbCommandBase)
        RaiseEvent ExecuteCommand(Me, iCommand)
    End Sub

#Region " Context "

    ''' <summary>
    ''' Declared WithEvents, so assigning it in InitCommandManager attaches ContextChangedHandler,
    ''' and assigning another manager moves the handler to that one.
    ''' </summary>
    Private WithEvents mCommandManager As QDbCommandManager

#End Region

#Region " Construction and Helper Methods "

    Private Sub OnNew()
        InitImageLists()
        InitTexts()
    End Sub

    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
        ' The element box gets no caption here, because ContextChangedHandler sets its title from
        ' the current selection.
        oTasksHelp.Text = QDgGlobal.TextPool("089", "Help tasks", New String() {})
        oTasksCorrect.Text = QDgGlobal.TextPool("091", "Correction tasks", New String() {})
        oTasksSelectionObject.Text = QDgGlobal.TextPool("059", "Selection Object tasks", New String() {})
        oTasksQuery.Text = QDgGlobal.TextPool("060", "Query tasks", New String() {})
        oTasksDetails.Text = QDgGlobal.TextPool("061", "Details", New String() {})
    End Sub

    ''' <summary>
    ''' Adds nothing to the supplied popup menu.
    ''' </summary>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As PopupMenusManager, ByVal iPopupMenu As PopupMenu) Implements IQDControl.InitContextMenu
    End Sub

    Protected Overridable Sub InitImageLists() Implements IQDControl.InitImageLists
        Dim lImageList As ImageList = QDgGlobal.ImageList

        oTasksHelp.ImageList = lImageList
        oTasksCorrect.ImageList = lImageList
        oTasksQuery.ImageList = lImageList
        oTasksElement.ImageList = lImageList
        oTasksDetails.ImageList = lImageList
        oTasksSelectionObject.ImageList = lImageList

    End Sub

#End Region


#Region "ITechnicalNamePresentation"
    ''' <summary>
    ''' Always reports Nil and discards any assigned value.
    ''' </summary>
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property
#End Region

#Region "ICommand"
    Public Sub InitCommands() Implements IQDControl.InitCommands
        Dim lCommand As QDcCommand = QDbApplicationData.Commands

        oTasksHelp.InitCommands(lCommand)
        oTasksCorrect.InitCommands(lCommand)
        oTasksElement.InitCommands(lCommand)
        oTasksSelectionObject.InitCommands(lCommand)
        oTasksQuery.InitCommands(lCommand)
        oTasksDetails.InitCommands(lCommand)
    End Sub

    Public Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)
        mCommandManager = iCommandManager
    End Sub

#End Region

#Region "Properties"
    Public Overrides Property Cursor() As Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As Cursor)
            MyBase.Cursor = Value
        End Set
    End Property
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The details box is not listed in Handles, so clicking its items never raises ExecuteCommand.
    ''' </summary>
    Private Sub TasksItemClickHandler(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.XPTaskBarItemClickArgs) Handles oTasksElement.ItemClick, oTasksSelectionObject.ItemClick, oTasksQuery.ItemClick, oTasksCorrect.ItemClick, oTasksHelp.ItemClick

        Dim lTaskBar As QDuTaskBarBox = DirectCast(sender, QDuTaskBarBox)
        Dim lTaskBarItem As QDuTaskBarItem = Nothing

        ' Items of any other type, and items whose Command is Nothing, are ignored without raising
        ' the event.
        If TypeOf e.XPTaskBarItem Is QDuTaskBarItem Then
            lTaskBarItem = DirectCast(e.XPTaskBarItem, QDuTaskBarItem)

            Dim lCommand As QDbCommandBase = lTaskBarItem.Command
            If Not lCommand Is Nothing Then
                OnExecuteCommand(lCommand)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fires only after InitCommandManager has set mCommandManager. With no views, or a view with
    ''' no ModelObject, the element title and the details keep their previous text.
    ''' </summary>
    Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext) Handles mCommandManager.ContextChanged
        Dim lText As String = ""
        Dim lDetailsText As String = ""
        Dim lSingle As Boolean

        If iCommandContext.HasViews Then
            Dim lView As IQDView

            ' For example, with three views selected the title becomes "Multiple " followed by the
            ' first view's TaskBarDescription, and the details read "3 objects selected". With one
            ' view the title has no prefix and the details come from TaskBarDetails.
            If iCommandContext.ViewsCount = 1 Then
                lView = iCommandContext.View
                lSingle = True
            Else
                lView = iCommandContext.Views(0)
                lText = "Multiple "
                lDetailsText = String.Format("{0} objects selected", iCommandContext.ViewsCount)
            End If

            If Not lView.ModelObject Is Nothing Then
                oTasksElement.Text = lText & lView.ModelObject.Description(QDeDescriptionType.TaskBarDescription)
                If lSingle Then
                    lDetailsText = lView.ModelObject.Description(QDeDescriptionType.TaskBarDetails)
                End If
                ' Only the first item of the details box is rewritten, so that box must hold at
                ' least one item when a context change arrives.
                oTasksDetails.Items(0).Text = lDetailsText
            End If
        End If

    End Sub
#End Region

End Class
