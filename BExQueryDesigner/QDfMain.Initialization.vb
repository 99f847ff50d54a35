'--------------------------------------------------------------------------------------------------
' QDfMain
'       10. Jul 2002
'
' The form that holds the QueryView, the Assistant and other windows
'
'History:
' 05/27/2003        Flat View delivered
'--------------------------------------------------------------------------------------------------

Option Explicit On 
Option Strict On

Imports dramevel.bi.et.common
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports System.Threading
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.controls

Partial Friend Class QDfMain
    Inherits QDfForm

#Region "Me: Create and dispose"
#Region "Me: Creation"
    ''' <summary>
    ''' Builds the form's non-visual wiring in a fixed order. The docking manager must exist before
    ''' the image-list, docking and icon steps, since each of them calls oDockingManager. InitTags
    ''' must run before InitCommands, because view commands take their control from the bar item's
    ''' Tag. While mIsOnNew is True, InitDocking builds the default pane layout through DoDocking.
    ''' </summary>
    Private Sub OnNew()
        mIsOnNew = True

        ' Passing Me.components registers the docking manager in the form's component container.
        oDockingManager = New Syncfusion.Windows.Forms.Tools.DockingManager(Me.components)

        InitImageLists()

        InitDockingManager()

        InitDocking()

        InitIcons()

        InitTags()

        InitContextMenu()

        InitCommands()

        ' Hands the undo and redo bar items to the viewer, which owns their state from here on.
        mUndoRedoViewer = New QDbUndoRedoViewer(barUndo, barRedo)

        ' Exposes the form's own menu manager, popup menu manager, popup container and context
        ' menu through the ps members, so code working through those members reaches these same
        ' instances.
        psMenuManager = Me.oMenuManager
        psPopupMenusManager = Me.oPopupMenusManager
        psPopupMenusContainer = Me.oParentBarContextContainer

        psPopupMenu = oContextMenu
        oContextMenu.SynchronousPopup = False

        ' Clearing the flag here keeps later InitDocking calls, such as the one from OnLoad, from
        ' rebuilding the default layout.
        mIsOnNew = False

    End Sub

    ''' <summary>
    ''' Runs after OnNew. While mIsInLoad is True, InitDocking skips the default layout and only
    ''' applies a non-default layout option. Texts are set before docking, so pane labels exist when
    ''' the layout command runs.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        mIsInLoad = True
        MyBase.OnLoad(e)

        InitTexts()

        InitUI()

        InitDocking()

        ' The flag is reset just before it is tested, so InitToolbars runs on every load and the
        ' flag ends True.
        mToolbarsInitialized = False

        If Not mToolbarsInitialized Then

            InitToolbars()

        End If

        mToolbarsInitialized = True

        ' The child panes get the command manager only after the toolbars have been rebuilt.
        Me.InitCommandManager(Me.CommandManager)

        ' Refreshes the TechnicalNameKey command's visible state now that menus and toolbars
        ' exist.
        QDbApplicationData.Commands.Item("TechnicalNameKey").UpdateVisibleState(True)

        mIsInLoad = False

    End Sub
#End Region

#Region "Me: Disposing"
    ''' <summary>
    ''' Tears down in this order: the event dispatcher, the explorer binding, the exit-toolbar
    ''' handler, the menu and docking managers, the application data, and finally the scratch
    ''' directory. mIsDisposing is set first, so code that checks it can tell a shutdown is under
    ''' way.
    ''' </summary>
    Protected Overridable Sub OnDispose()

        mIsDisposing = True

        oEventDispatcher.Dispose()


        QDbLateBinding.EndExplorer()

        ' mExitToolbar is only assigned when InitToolbars found a control for the exit bar, so the
        ' RemoveHandler matches the AddHandler made there.
        If mExitToolbar IsNot Nothing Then
            RemoveHandler mExitToolbar.VisibleChanged, AddressOf ToolbarVisibleChangedHandler
        End If

        oMenuManager.Dispose()
        ' cleaning up the docking manager
        oDockingManager.Dispose()

        ' CommandManager is checked for Nothing before its application data is disposed.
        If CommandManager IsNot Nothing Then CommandManager.ApplicationData.Dispose()

        BExFileServices.CleanUpScratchDirectory()

    End Sub
#End Region
#End Region

#Region "Me: UI"
#Region "Me: Docking"
#Region "Initialization"
    ''' <summary>
    ''' Sets host-level behaviour once, right after the manager is created. With PersistState off,
    ''' the layout comes from DoDocking and the layout option, not from state the manager keeps.
    ''' </summary>
    Private Sub InitDockingManager()

        Me.oDockingManager.HostForm = Me

        ' this is mantadory, we want to dock into the main window
        Me.oDockingManager.DockToFill = True
        Me.oDockingManager.ShowToolTips = True

        Me.oDockingManager.DockTabHeight = 25

        Me.oDockingManager.ThemesEnabled = True

        Me.oDockingManager.AutoHideEnabled = False
        Me.oDockingManager.PersistState = False
        Me.oDockingManager.ShowCaptionImages = False
        Me.oDockingManager.MenuButtonEnabled = False

        oDockingManager.VisualStyle = VisualStyle.Default

    End Sub


    ''' <summary>
    ''' Counterpart of ResetDocking. It reapplies dock icons and labels after panes have been
    ''' re-docked, then unlocks host-form updates that ResetDocking locked. Callers must pair the
    ''' two calls, or the host form stays locked.
    ''' </summary>
    Public Sub InitDockingPostprocessing()

        Me.InitIcons()
        Me.InitDockingTexts()
        oDockingManager.UnlockHostFormUpdate()

    End Sub

    ''' <summary>
    ''' Locks host-form updates and switches docking off for every view control that TagAssign
    ''' registered. The lock is released only by InitDockingPostprocessing.
    ''' </summary>
    Public Sub ResetDocking()

        oDockingManager.LockHostFormUpdate()

        Dim lView As Control
        For Each lView In Me.mViewControlList
            Me.oDockingManager.SetEnableDocking(lView, False)
        Next lView

    End Sub
#End Region

#Region "Dock windows"
    ''' <summary>
    ''' Builds the default layout, all inside BeginInit/EndInit. A 400-wide left group holds seven
    ''' panes, each tabbed onto the previous one and ending with the filter. A 225-wide right group
    ''' holds the assistant, task bar and properties. A 130-high bottom group below the filter holds
    ''' search, where-used and messages. The info provider is docked 225 wide to the left of the
    ''' filter.
    ''' </summary>
    Public Shared Sub DoDocking(ByVal iMainForm As QDfMain)

        Dim lDM As Syncfusion.Windows.Forms.Tools.DockingManager = iMainForm.oDockingManager
        Dim lDockSize As Integer
        Dim lVisible As Boolean

        lDM.BeginInit()

        lDockSize = 400
        lDM.DockControl(iMainForm.oDocuments, iMainForm, DockingStyle.Left, lDockSize)
        lDM.DockControl(iMainForm.oConditions, iMainForm.oDocuments, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oExceptions, iMainForm.oConditions, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oCells, iMainForm.oExceptions, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oTabularView, iMainForm.oCells, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oQueryView, iMainForm.oTabularView, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oFilter, iMainForm.oQueryView, DockingStyle.Tabbed, lDockSize)

        lDockSize = 225
        lDM.DockControl(iMainForm.oAssistant, iMainForm, DockingStyle.Right, lDockSize)
        lDM.DockControl(iMainForm.oTaskBar, iMainForm.oAssistant, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oHostProperties, iMainForm.oTaskBar, DockingStyle.Tabbed, lDockSize)

        lDockSize = 130
        lDM.DockControl(iMainForm.lstSearch, iMainForm.oFilter, DockingStyle.Bottom, lDockSize)
        lDM.DockControl(iMainForm.oWhereUsed, iMainForm.lstSearch, DockingStyle.Tabbed, lDockSize)
        lDM.DockControl(iMainForm.oMessageList, iMainForm.oWhereUsed, DockingStyle.Tabbed, lDockSize)

        lDockSize = 225
        lDM.DockControl(iMainForm.oInfoProvider, iMainForm.oFilter, DockingStyle.Left, lDockSize)

        ' These seven panes start visible: info provider, filter, query view, properties, task
        ' bar, messages and where-used.
        lDM.SetDockVisibility(iMainForm.oInfoProvider, True)
        lDM.SetDockVisibility(iMainForm.oFilter, True)
        lDM.SetDockVisibility(iMainForm.oQueryView, True)
        lDM.SetDockVisibility(iMainForm.oHostProperties, True)
        lDM.SetDockVisibility(iMainForm.oTaskBar, True)

        lDM.SetDockVisibility(iMainForm.oMessageList, True)
        lDM.SetDockVisibility(iMainForm.oWhereUsed, True)

        ' lVisible has not been assigned yet, so it still holds the Boolean default False. Tabular
        ' view, cells, exceptions, conditions, documents, assistant and search results therefore
        ' start hidden.
        lDM.SetDockVisibility(iMainForm.oTabularView, lVisible)
        lDM.SetDockVisibility(iMainForm.oCells, lVisible)
        lDM.SetDockVisibility(iMainForm.oExceptions, lVisible)
        lDM.SetDockVisibility(iMainForm.oConditions, lVisible)
        lDM.SetDockVisibility(iMainForm.oDocuments, lVisible)

        lDM.SetDockVisibility(iMainForm.oAssistant, lVisible)
        lDM.SetDockVisibility(iMainForm.lstSearch, lVisible)

        ' The explicit False turns off the close button on all fourteen docked panes below.
        lVisible = False

        lDM.SetCloseButtonVisibility(iMainForm.oInfoProvider, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oFilter, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oQueryView, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oHostProperties, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oTaskBar, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oMessageList, lVisible)

        lDM.SetCloseButtonVisibility(iMainForm.oTabularView, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oCells, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oExceptions, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oConditions, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oDocuments, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oAssistant, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.oWhereUsed, lVisible)
        lDM.SetCloseButtonVisibility(iMainForm.lstSearch, lVisible)

        ' Brings one tab to the front in each group: info provider, filter, messages and
        ' properties.
        lDM.ActivateControl(iMainForm.oInfoProvider)
        lDM.ActivateControl(iMainForm.oFilter)
        lDM.ActivateControl(iMainForm.oMessageList)
        lDM.ActivateControl(iMainForm.oHostProperties)

        lDM.EndInit()

        ' The minimum size is applied after EndInit, once the docking batch has been committed.
        lDM.SetControlMinimumSize(iMainForm.oInfoProvider, New Size(150, 200))

    End Sub

    ''' <summary>
    ''' Called from both OnNew and OnLoad. During OnNew it builds the default layout. During load it
    ''' runs the layout command, but only when the layout option differs from Default. In any other
    ''' call it does nothing.
    ''' </summary>
    Public Sub InitDocking()

        If Me.mIsOnNew Then
            DoDocking(Me)
        End If

        If Me.mIsInLoad AndAlso QDgGlobal.Options.Layout <> QDeLayout.Default Then
            QDgGlobal.Options.DoLayoutCommand(pCommandManager)
        End If

    End Sub

#End Region
#End Region

#Region "Toolbars"
    ''' <summary>
    ''' Rebuilds the toolbars. The main menu takes row 0, and the bars in the search list are placed
    ''' side by side in row 1. Every other bar is removed from the menu manager. The exit bar is
    ''' kept only when the program was not started as an application, or when the user is a debug
    ''' user.
    ''' </summary>
    Private Sub InitToolbars()

        Dim lBar As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
        Dim lList As ArrayList = New ArrayList
        Dim lSearchList As ArrayList
        Dim lRowOffset As Integer

        Me.barAbort.ImageIndex = QDgConstants.IconId.Abort

        ' For example, when started as an application by a normal user, tBarExit is not in the
        ' list, so the next loop removes it from Bars.
        If Not Me.CommandManager.ApplicationData.StartedAsApplication OrElse QDgDebug.IsDebugUser Then
            lSearchList = New ArrayList(New Syncfusion.Windows.Forms.Tools.XPMenus.Bar() { _
                            tBarExit, _
                            tbarStandard, _
                            tbarView})
        Else
            lSearchList = New ArrayList(New Syncfusion.Windows.Forms.Tools.XPMenus.Bar() { _
                            tbarStandard, _
                            tbarView})
        End If

        oDockingManager.BeginInit()

        ' find unlisted toolbars
        oMenuManager.EnableCustomizing = False
        ' Bars to remove are collected first and removed in a second loop, because the Bars
        ' collection cannot change while it is being enumerated.
        For Each lBar In Me.oMenuManager.Bars
            If lBar IsNot tbarMain Then
                If Not lSearchList.Contains(lBar) Then
                    lList.Add(lBar)
                End If
            End If
        Next

        ' remove toolbars from bar manager
        For Each lBar In lList
            Me.oMenuManager.Bars.Remove(lBar)
        Next

        ' hide, undock toolbars
        For Each lBar In Me.oMenuManager.Bars
            Dim lCommandBar As Syncfusion.Windows.Forms.Tools.CommandBar
            lCommandBar = Me.oMenuManager.GetBarControl(lBar)
            If lCommandBar IsNot Nothing AndAlso lBar IsNot Me.tbarMain Then
                lCommandBar.Visible = False
                lCommandBar.OccupyFullRow = False
                lCommandBar.RowIndex = -1
                lCommandBar.RowOffset = 0

                lCommandBar.DisableFloating = True
                lCommandBar.HideDropDownButton = True
                lCommandBar.HideChevron = True
            End If
        Next

        ' move in main menu
        Dim lCommandBar2 As Syncfusion.Windows.Forms.Tools.CommandBar
        lCommandBar2 = Me.oMenuManager.GetBarControl(Me.tbarMain)
        lCommandBar2.OccupyFullRow = True
        lCommandBar2.RowIndex = 0
        lCommandBar2.RowOffset = 0
        lCommandBar2.Visible = True

        ' move in search list
        For Each lBar In lSearchList
            Dim lCommandBar As Syncfusion.Windows.Forms.Tools.CommandBar
            lCommandBar = Me.oMenuManager.GetBarControl(lBar)
            If lCommandBar IsNot Nothing AndAlso lBar IsNot Me.tbarMain Then
                lCommandBar.Visible = False
                lCommandBar.RowOffset = lRowOffset
                ' Each bar is hidden and detached before it gets row 1. An exception raised while
                ' showing a bar is swallowed, so the remaining bars are still placed.
                lCommandBar.Parent = Nothing
                lCommandBar.RowIndex = 1
                Try
                    lCommandBar.Visible = True
                Catch ex As Exception
                    ' ignore
                End Try
                ' The maximum length is recalculated from the client width before Width is read
                ' for the next offset.
                lCommandBar.CalcCommandBarMaxLength(lCommandBar.ClientSize.Width)

                lRowOffset = lRowOffset + lCommandBar.Width
            End If
        Next

        ' InitToolbars runs again from OnLoad and LoadLastUIState, and the Nothing check keeps the
        ' handler from being attached twice. If the manager has no control for the exit bar, no
        ' handler is attached.
        If mExitToolbar Is Nothing Then
            mExitToolbar = oMenuManager.GetBarControl(Me.tBarExit)
            If mExitToolbar IsNot Nothing Then
                AddHandler mExitToolbar.VisibleChanged, AddressOf ToolbarVisibleChangedHandler
            End If
        End If

        Me.oMenuManager.EnableCustomizing = False
        oDockingManager.EndInit()

        ' The properties pane's toolbar shows the edit-element bar.
        Me.oProperties.oToolbar.Bar = Me.tBarEditElement

    End Sub

#End Region

#Region "Texts"
    ''' <summary>
    ''' Each text comes from TextPool by id, with a fallback text. Paired items copy one text, so
    ''' they always match: for example, the undo list shows whatever text undo got. All changes are
    ''' bracketed by the menu manager's BeginInit/EndInit.
    ''' </summary>
    Private Sub InitTexts()

        oMenuManager.BeginInit()

        barRedo.Text = QDgGlobal.TextPool("030", "Redo")
        barRedoList.Text = barRedo.Text
        barUndo.Text = QDgGlobal.TextPool("040", "Undo")
        barUndoList.Text = barUndo.Text

        barViewWhereUsed.Text = QDgGlobal.TextPool("043", "Where used list")
        barWhereUsed.Text = barViewWhereUsed.Text

        tbarQuery.BarName = QDgGlobal.TextPool("044", "Query")
        tbarEdit.BarName = QDgGlobal.TextPool("045", "Edit")
        tbarMain.BarName = QDgGlobal.TextPool("046", "Main menu")

        tbarExtras.BarName = QDgGlobal.TextPool("047", "Tools")

        tbarView.BarName = QDgGlobal.TextPool("048", "View")
        tbarStandard.BarName = QDgGlobal.TextPool("441", "Standard")

        tBarExit.BarName = QDgGlobal.TextPool("ZUY", "Exit")

        Me.InitDockingTexts()

        ' Pane headers copy the Text of their view bar items. For where-used, this is the text set
        ' a few lines above. The other items keep whatever text they already had.
        oInfoProvider.HeaderText = Me.barViewInfoProvider.Text

        oExceptions.HeaderText = barViewExceptions.Text
        oConditions.HeaderText = barViewConditions.Text

        oWhereUsed.HeaderText = barViewWhereUsed.Text

        oTabularView.HeaderText = barViewFlat.Text

        oCell.Text = barViewCells.Text


        lbarQueriesList.Text = QDgGlobal.TextPool("050", "Recent queries")
        barViewToolbarList.Text = QDgGlobal.TextPool("051", True, "Toolbar list")

        oParentBarQuery.Text = QDgGlobal.TextPool("049", True, "Query")
        oParentBarEdit.Text = QDgGlobal.TextPool("045", True, "Edit")
        oParentBarView.Text = QDgGlobal.TextPool("048", True, "View")
        oParentBarTools.Text = QDgGlobal.TextPool("047", True, "Tools")
        oParentBarHelp.Text = QDgGlobal.TextPool("156", True, "Help")

        oParentBarPredefined.Text = QDgGlobal.TextPool("ZXT", True, "Predefined layout")
        oParentBarPublish.Text = QDgGlobal.TextPool("539", True, "Publish")
        oParentBarMessageCorrect.Text = QDgGlobal.TextPool("ZXS", True, "Correction help")
        oParentBarContextErrorHelp.Text = QDgGlobal.TextPool("ZXR", True, "Message help")

        oRecentQueries.Text = QDgGlobal.TextPool("050", "Recent queries")
        oRecentQueries.Visible = False

        ' With the fallback texts, this builds "View->Predefined layout", which TextPool puts in
        ' place of &1 in the hint.
        Dim lMenu As String = oParentBarView.Text & "->" & oParentBarPredefined.Text

        oTextRestoreHint.Text = QDgGlobal.TextPool("ZWF", "Use menu '&1' to restore other available layouts", lMenu)

        Me.Text = QDgGlobal.TextPool("052", "BEx Query Designer")

        ' The three panes then set their own texts.
        Me.oFilter.InitTexts()
        Me.oQueryView.InitTexts()
        Me.oAssistant.InitTexts()

        oMenuManager.EndInit()

    End Sub

    ''' <summary>
    ''' The info provider shares the form's tooltip and allows sorting.
    ''' </summary>
    Private Sub InitUI()

        oInfoProvider.mTooltip = Me.pToolTip
        oInfoProvider.SortAllowed = True

    End Sub

    ''' <summary>
    ''' Called from InitTexts on load and from InitDockingPostprocessing after re-docking, so pane
    ''' labels are reapplied whenever panes are re-docked.
    ''' </summary>
    Private Sub InitDockingTexts()

        oDockingManager.BeginInit()

        oDockingManager.SetDockLabel(oFilter, QDgGlobal.TextPool("017", "Filter"))
        oDockingManager.SetDockLabel(oQueryView, QDgGlobal.TextPool("029", "Query view"))
        oDockingManager.SetDockLabel(oDocuments, QDgGlobal.TextPool("012", "Documents"))
        oDockingManager.SetDockLabel(oMessageList, QDgGlobal.TextPool("038", "Messages"))
        oDockingManager.SetDockLabel(oConditions, QDgGlobal.TextPool("008", "Conditions"))
        oDockingManager.SetDockLabel(oExceptions, QDgGlobal.TextPool("013", "Exceptions"))
        oDockingManager.SetDockLabel(oWhereUsed, QDgGlobal.TextPool("043", "Where used list"))
        oDockingManager.SetDockLabel(lstSearch, QDgGlobal.TextPool("035", "Search results"))
        oDockingManager.SetDockLabel(oTabularView, QDgGlobal.TextPool("018", "Tabular mode"))
        oDockingManager.SetDockLabel(oCells, QDgGlobal.TextPool("004", "Cells"))
        oDockingManager.SetDockLabel(oAssistant, QDgGlobal.TextPool("001", "Assistant"))

        oDockingManager.SetDockLabel(oHostProperties, QDgGlobal.TextPool("026", "Properties"))
        oDockingManager.SetDockLabel(oTaskBar, QDgGlobal.TextPool("037", "Tasks"))

        oDockingManager.SetDockLabel(oInfoProvider, QDgGlobal.TextPool("020", "InfoProvider"))

        oDockingManager.EndInit()

    End Sub

#End Region

#Region "Icons"
    ''' <summary>
    ''' Called from OnNew and InitDockingPostprocessing. The icon ids index the shared image list,
    ''' so InitImageLists must already have run.
    ''' </summary>
    Private Sub InitIcons()

        barUndo.ImageIndex = QDgConstants.IconId.Undo
        barRedo.ImageIndex = QDgConstants.IconId.Redo

        oDockingManager.BeginInit()

        oDockingManager.SetDockIcon(oFilter, QDgConstants.IconId.Filter)
        oDockingManager.SetDockIcon(oQueryView, QDgConstants.IconId.QueryView)
        oDockingManager.SetDockIcon(oConditions, QDgConstants.IconId.Conditions)
        oDockingManager.SetDockIcon(oExceptions, QDgConstants.IconId.Exceptions)
        oDockingManager.SetDockIcon(oTabularView, QDgConstants.IconId.FlatMode)
        oDockingManager.SetDockIcon(oCells, QDgConstants.IconId.Cells)
        oDockingManager.SetDockIcon(oWhereUsed, QDgConstants.IconId.WhereUsed)
        oDockingManager.SetDockIcon(lstSearch, QDgConstants.IconId.Search)
        oDockingManager.SetDockIcon(oMessageList, QDgConstants.IconId.Messages)
        oDockingManager.SetDockIcon(oDocuments, QDgConstants.IconId.Documents)
        oDockingManager.SetDockIcon(oInfoProvider, QDgConstants.IconId.InfoProvider)
        oDockingManager.SetDockIcon(oAssistant, QDgConstants.IconId.Assistant)
        oDockingManager.SetDockIcon(oTaskBar, QDgConstants.IconId.TaskBar)
        oDockingManager.SetDockIcon(oHostProperties, QDgConstants.IconId.Properties)

        oDockingManager.EndInit()

    End Sub
#End Region

#Region "Image lists"
    ''' <summary>
    ''' One shared image list serves the menus, the docking captions and both cell controls, so a
    ''' single icon id means the same image in each.
    ''' </summary>
    Private Sub InitImageLists()

        Dim lImageList As ImageList = QDgGlobal.ImageList

        oMenuManager.ImageList = lImageList

        oDockingManager.ImageList = lImageList

        CType(oCell, IQDControl).InitImageLists()
        CType(oCellExternal, IQDControl).InitImageLists()

    End Sub
#End Region

#Region "Command manager init"
    ''' <summary>
    ''' Binds each application command to the menu item that has the same name; commands without a
    ''' matching item stay unbound. A view command also gets the control stored in its item's Tag,
    ''' so InitTags must run first. The Tag is cast to Control, and a cast of Nothing yields
    ''' Nothing.
    ''' </summary>
    Public Sub InitCommands()
        Dim lMenuItem As IQDBarItem
        Dim lCommand As QDbCommandBase

        For Each lCommand In QDbApplicationData.Commands
            lMenuItem = CType(Me.oMenuManager.Items.FindItem(lCommand.Name), IQDBarItem)
            If lMenuItem IsNot Nothing Then
                lMenuItem.Command = lCommand

                If TypeOf lCommand Is QDbCommandViewBase Then
                    CType(lCommand, QDbCommandViewBase).ViewControl = CType(lMenuItem.Tag, Control)
                End If
            End If
        Next

        ' Binds the restore-default button to the PredefinedDefault command, looked up by name.
        oButtonRestoreDefault.Command = QDbApplicationData.Commands.Item("PredefinedDefault")

        oAssistant.InitCommands()
        oTaskBar.InitCommands()
        oProperties.InitCommands()
    End Sub

    ''' <summary>
    ''' Passes one command manager to the assistant, task bar, properties and property selector.
    ''' OnLoad calls it after the toolbars are rebuilt.
    ''' </summary>
    Public Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)
        Me.oAssistant.InitCommandManager(iCommandManager)
        Me.oTaskBar.InitCommandManager(iCommandManager)
        Me.oProperties.InitCommandManager(iCommandManager)
        Me.oPropertySelector.InitCommandManager(iCommandManager)
    End Sub

#End Region

#Region "Tags"

    ''' <summary>
    ''' Links the control and its bar item both ways through their Tags, and registers the control
    ''' in mViewControlList, which ResetDocking walks.
    ''' </summary>
    Private Sub TagAssign(ByVal iControl As Control, ByVal iBarItem As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem)
        iControl.Tag = iBarItem
        iBarItem.Tag = iControl
        mViewControlList.Add(iControl)
    End Sub

    ''' <summary>
    ''' Registers fourteen view controls, each with its view-menu item.
    ''' </summary>
    Private Sub InitTags()

        TagAssign(oInfoProvider, barViewInfoProvider)
        TagAssign(oFilter, barViewFilter)
        TagAssign(oQueryView, barViewQueryView)
        TagAssign(oTabularView, barViewFlat)
        TagAssign(oCells, barViewCells)
        TagAssign(oConditions, barViewConditions)
        TagAssign(oExceptions, barViewExceptions)
        TagAssign(oMessageList, barViewMessages)
        TagAssign(oWhereUsed, barViewWhereUsed)
        TagAssign(oDocuments, barViewDocumetation)
        TagAssign(lstSearch, barViewSearchResults)
        TagAssign(oTaskBar, barViewTaskBar)
        TagAssign(oAssistant, barViewAssistant)
        TagAssign(oHostProperties, barViewProperties)
    End Sub
#End Region

    ''' <summary>
    ''' Each of these components registers itself with the shared popup manager and the one shared
    ''' context menu.
    ''' </summary>
    Private Sub InitContextMenu()
        oInfoProvider.InitContextMenu(oPopupMenusManager, oContextMenu)
        oConditions.InitContextMenu(oPopupMenusManager, oContextMenu)
        oExceptions.InitContextMenu(oPopupMenusManager, oContextMenu)
        oTabularView.InitContextMenu(oPopupMenusManager, oContextMenu)
        oMessageList.InitContextMenu(oPopupMenusManager, oContextMenu)
        oCell.InitContextMenu(oPopupMenusManager, oContextMenu)
        oCellExternal.InitContextMenu(oPopupMenusManager, oContextMenu)
        oFilter.InitContextMenu(oPopupMenusManager, oContextMenu)
        oQueryView.InitContextMenu(oPopupMenusManager, oContextMenu)
    End Sub


    ''' <summary>
    ''' Shows the form modally through the base ShowDialog and discards the DialogResult.
    ''' </summary>
    Public Overloads Sub ShowDialog()
        MyBase.ShowDialog()

    End Sub

#Region "XPMenus : Popup events"
    ''' <summary>
    ''' Cancels the popup only for the context parent bar, and only while that bar is not visible.
    ''' The other parent bars always open.
    ''' </summary>
    Private Sub ParentBarBeforePopupHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles barToggleTechName.BeforePopup, oParentBarQuery.BeforePopup, oParentBarEdit.BeforePopup, oParentBarView.BeforePopup, oParentBarTools.BeforePopup, oParentBarHelp.BeforePopup, oParentBarContext.BeforePopup

        Dim lParentBarItem As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem = CType(sender, Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem)

        If sender Is Me.oParentBarContext AndAlso Not lParentBarItem.Visible Then
            e.Cancel = True
        End If

    End Sub

#End Region

#End Region

#Region "Me: Helpers"
    ''' <summary>
    ''' After the base handling, updates the status bar: panel 1 shows the message, and panel 2
    ''' shows the connection state. The two icons are Static locals, loaded from resources the first
    ''' time each is needed and reused on every later call.
    ''' </summary>
    Protected Overrides Sub DisplayBusy(ByVal iCursor As Cursor, ByVal iMessage As String)

        Static sConnectedIcon As System.Drawing.Icon
        Static sDisconnectedIcon As System.Drawing.Icon
        Dim lConnected As Boolean

        MyBase.DisplayBusy(iCursor, iMessage)

        ' Before the window handle exists, only the base handling runs.
        If IsHandleCreated Then
            Me.StatusBarAdvPanel1.Text = iMessage

            lConnected = CommunicationFactory.Connected
            If lConnected Then
                ' When connected, panel 2 shows the system name from the communication factory.
                Me.StatusBarAdvPanel2.Text = CommunicationFactory.SAPConnection.BWSystem
                If sConnectedIcon Is Nothing Then sConnectedIcon = New System.Drawing.Icon(QDgGlobal.GetStreamFromResources("QDConnected.ico"))
                Me.StatusBarAdvPanel2.Icon = sConnectedIcon
            Else
                Me.StatusBarAdvPanel2.Text = "FIL"
                If sDisconnectedIcon Is Nothing Then sDisconnectedIcon = New System.Drawing.Icon(QDgGlobal.GetStreamFromResources("QDDisconnected.ico"))
                Me.StatusBarAdvPanel2.Icon = sDisconnectedIcon
            End If

            Me.StatusBarAdv1.Refresh()
        End If

    End Sub


    ''' <summary>
    ''' Setting the cursor also passes it to eight panes once the handle exists. Before that, only
    ''' the form's own cursor changes.
    ''' </summary>
    Public Overrides Property Cursor() As Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As Cursor)
            MyBase.Cursor = Value

            If IsHandleCreated Then
                Me.oInfoProvider.Cursor = Value
                Me.oFilter.Cursor = Value
                Me.oQueryView.Cursor = Value
                Me.oTabularView.Cursor = Value
                Me.oConditions.Cursor = Value
                Me.oExceptions.Cursor = Value
                Me.oMessageList.Cursor = Value
                Me.oWhereUsed.Cursor = Value
            End If
        End Set
    End Property
#End Region

#Region "Undo"
#Region "Save state"
    ''' <summary>
    ''' The Static mDir caches the user application-data path on the first call and creates the
    ''' directory if it is missing. Later calls return the cached path without checking the
    ''' directory again.
    ''' </summary>
    Private Function GetStatesPath() As String
        Static mDir As String = ""
        Dim lResult As String

        lResult = System.Windows.Forms.Application.UserAppDataPath

        If mDir = "" Then

            mDir = System.Windows.Forms.Application.UserAppDataPath
            If Not Directory.Exists(mDir) Then Directory.CreateDirectory(mDir)

        End If

        GetStatesPath = mDir

    End Function

#End Region
#End Region

#Region "QDVPredefinedLayout"

    ''' <summary>
    ''' Writes the toolbar state to a file named QDToolbars in the states directory.
    ''' </summary>
    Private Sub SaveCurrentUIState()

        SaveToolbarStates(Path.Combine(GetStatesPath(), "QDToolbars"))

    End Sub

    ''' <summary>
    ''' Rebuilds the toolbars by running InitToolbars again. Layout is suspended around the call, so
    ''' the form lays out once at the end rather than on every bar change.
    ''' </summary>
    Public Sub LoadLastUIState(ByVal iFromDesigner As Boolean)

        Me.SuspendLayout()

        InitToolbars()

        Me.ResumeLayout()

    End Sub

#End Region

End Class
