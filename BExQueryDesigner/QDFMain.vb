' Declares the main form of the application as a partial class deriving from QDfForm. It holds the
' menu, toolbar, docking and status-bar components as WithEvents fields, plus a few private state
' flags and a Windows Forms timer. Construction runs the base constructor, then
' InitializeComponent, then OnNew. Disposal runs OnDispose before the components container is
' released, and then lets the base form dispose itself. The field initializers (the view-control
' list and the timer) run right after MyBase.New, so both objects already exist when
' InitializeComponent and OnNew execute.
#Region "Imports"

Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools

Imports System.Drawing
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports dramevel.bexsel
Imports System.Threading

#End Region

Partial Friend Class QDfMain
  Inherits dramevel.bi.et.QueryDesigner.QDfForm

#Region "constructor/destructor"
  ''' <summary>
  ''' Creates a new instance of the class QDfMain.
  ''' </summary>
  Public Sub New()
    ' MyBase.New has to stay first because VB requires it as the first statement. The field
    ' initializers of this class run immediately after it, ahead of InitializeComponent and OnNew.
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add other initialization code after InitializeComponent()
    OnNew()
  End Sub

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    ' disposing is True only when Dispose is called explicitly. On the finalizer path it is False,
    ' and managed objects such as components must not be touched, so only the base call below
    ' runs.
    If disposing Then
      ' OnDispose runs while components is still undisposed, so its cleanup can still reach the
      ' container-owned objects.
      OnDispose()
      ' components stays Nothing when no container-owned components were created, so it must be
      ' checked before Dispose is called on it.
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    ' The base Dispose runs on both the explicit and the finalizer path, and it runs last, after
    ' this class has released its own components.
    MyBase.Dispose(disposing)
  End Sub

#End Region

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Each WithEvents field lets a method with a Handles clause bind to that object's events.
  ''' Assigning a new object to such a field detaches those handlers from the old object and
  ''' attaches them to the new one automatically.
  ''' </summary>
  Friend WithEvents StatusBarAdv1 As Syncfusion.Windows.Forms.Tools.StatusBarAdv
  Friend WithEvents StatusBarAdvPanel1 As Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
  Friend WithEvents StatusBarAdvPanel2 As Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
  Friend WithEvents barSaveAs As QDiBarItem
  Friend WithEvents barWhereUsedQuery As QDiBarItem
  Friend WithEvents barDocument As QDiBarItem
  Friend WithEvents barDocumentQuery As QDiBarItem
  Friend WithEvents oParentBarContextDocument As QDiParentBarItem
  Friend WithEvents barQueryDelete As QDiBarItem
  Friend WithEvents barCut As QDiBarItem
  Friend WithEvents barCopy As QDiBarItem
  Friend WithEvents barPaste As QDiBarItem
  Friend WithEvents barToggleTechName As QDiParentBarItem
  Friend WithEvents barNew As QDiBarItem
  Friend WithEvents barOpen As QDiBarItem
  Friend WithEvents barSave As QDiBarItem
  Friend WithEvents barExit As QDiBarItem
  Friend WithEvents barAbout As QDiBarItem
  Friend WithEvents barAbort As QDiBarItem
  Friend WithEvents barViewProperties As QDiBarItem
  Friend WithEvents barDelete As QDiBarItem
  Friend WithEvents barRemove As QDiBarItem
  Friend WithEvents barCheck As QDiBarItem
  Friend WithEvents lstSearch As System.Windows.Forms.ListBox
  Friend WithEvents barSearch As QDiBarItem
  Friend WithEvents barSearchNext As QDiBarItem
  Friend WithEvents barWeb As QDiBarItem
  Friend WithEvents barPrint As QDiBarItem
  Friend WithEvents barExpand As QDiBarItem
  Friend WithEvents barCollapse As QDiBarItem
  Friend WithEvents barExpandAll As QDiBarItem
  Friend WithEvents barCollapseAll As QDiBarItem
  Friend WithEvents oRecentQueries As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents lbarQueriesList As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
  Friend WithEvents barUndo As QDiParentBarItem
  Friend WithEvents barRedo As QDiParentBarItem
  ''' <summary>
  ''' The Syncfusion Bar fields are the toolbars, while ParentBarItem fields are submenus that
  ''' contain further bar items.
  ''' </summary>
  Friend WithEvents tbarMain As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents tbarView As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents tbarEdit As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents barUndoList As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
  Friend WithEvents barRedoList As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
  Friend WithEvents oAssistant As QDuAssistant
  Friend WithEvents oTaskBar As QDuTaskBar
  ''' <summary>
  ''' oDockingManager, oMenuManager and oPopupMenusManager are the Syncfusion managers for dockable
  ''' windows, for the main-frame menu and toolbars, and for popup context menus.
  ''' </summary>
  Friend WithEvents oDockingManager As Syncfusion.Windows.Forms.Tools.DockingManager
  Friend WithEvents oMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.MainFrameBarManager
  Friend WithEvents oPopupMenusManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager
  Friend WithEvents oParentBarQuery As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarEdit As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarView As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarTools As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarHelp As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents barQueryProperties As QDiBarItem
  Friend WithEvents barOptions As QDiBarItem
  ''' <summary>
  ''' A Syncfusion ToolbarListBarItem presents the available toolbars as menu entries that can be
  ''' toggled on and off.
  ''' </summary>
  Friend WithEvents barViewToolbarList As Syncfusion.Windows.Forms.Tools.XPMenus.ToolbarListBarItem
  Friend WithEvents barViewAssistant As QDiBarItem
  Friend WithEvents barViewTaskBar As QDiBarItem
  Friend WithEvents barViewInfoProvider As QDiBarItem
  Friend WithEvents barViewFilter As QDiBarItem
  Friend WithEvents barViewQueryView As QDiBarItem
  Friend WithEvents barViewFlat As QDiBarItem
  Friend WithEvents barViewCells As QDiBarItem
  Friend WithEvents barViewExceptions As QDiBarItem
  Friend WithEvents barViewConditions As QDiBarItem
  Friend WithEvents barViewMessages As QDiBarItem
  Friend WithEvents barViewWhereUsed As QDiBarItem
  Friend WithEvents barViewDocumetation As QDiBarItem
  Friend WithEvents barViewSearchResults As QDiBarItem
  Friend WithEvents barWhereUsed As QDiBarItem
  Friend WithEvents oContextMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu
  Friend WithEvents barNewStructure As QDiBarItem
  Friend WithEvents barSelectAllChildren As QDiBarItem
  Friend WithEvents barDeselectAllChildren As QDiBarItem
  Friend WithEvents barSelectAllSiblings As QDiBarItem
  Friend WithEvents barDeselectAllSiblings As QDiBarItem
  Friend WithEvents oParentBarContextStructure As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarContextVariable As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents barNewVariable As QDiBarItem
  Friend WithEvents barEditVariable As QDiBarItem
  Friend WithEvents oParentBarContext As QDiParentBarItem
  Friend WithEvents oParentBarContextCommon As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarContextContainer As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarContextFilter As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents barTechnicalNameKey As QDiBarItem
  Friend WithEvents barTechnicalNameKeyText As QDiBarItem
  Friend WithEvents barTechnicalNameText As QDiBarItem
  Friend WithEvents barTechnicalNameTextKey As QDiBarItem
  Friend WithEvents barTechnicalNameUID As QDiBarItem
  Friend WithEvents barNewSelection As QDiBarItem
  Friend WithEvents barNewFormula As QDiBarItem
  Friend WithEvents barCreateInverseFormulas As QDiBarItem
  Friend WithEvents barNewFormatter As QDiBarItem
  Friend WithEvents oParentBarContextStructureMember As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents oParentBarContextRange As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents barRestrict As QDiBarItem
  Friend WithEvents barConstantSelection As QDiBarItem
  Friend WithEvents oParentBarContextError As QDiParentBarItem
  Friend WithEvents oParentBarContextErrorHelp As QDiParentBarItem
  Friend WithEvents oDocuments As QDuHTML
  Friend WithEvents oProperties As QDuPropPages
  Friend WithEvents oHostProperties As QDuHostControl
  Friend WithEvents barDereference As QDiBarItem
  Friend WithEvents oWhereUsed As QDuHeaderTree
  Friend WithEvents oEventDispatcher As QDdEventDispatcher
  Friend WithEvents oMessageList As QDuHeaderTree
  Friend WithEvents barMessageNavigate As QDiBarItem
  Friend WithEvents barMessageExplain As QDiBarItem
  Friend WithEvents oParentBarMessageCorrect As QDiParentBarItem
  Friend WithEvents oParentBarContextRowsCols As QDiParentBarItem
  Friend WithEvents oCell As QDiGrid
  Friend WithEvents oCells As QDiPanel
  Friend WithEvents oCellExternal As QDiGrid
  Friend WithEvents barEditElement As QDiBarItem

  Friend WithEvents oParentBarContextNewCell As QDiParentBarItem
  Friend WithEvents barNewReference As QDiBarItem
  Friend WithEvents barSelectAll As QDiBarItem
  Friend WithEvents oParentBarContextNewCalculated As QDiParentBarItem
  Friend WithEvents oParentBarContextNewRestricted As QDiParentBarItem
  Friend WithEvents barNewCalculated As QDiBarItem
  Friend WithEvents barNewRestricted As QDiBarItem
  Friend WithEvents oParentBarContextEditElement As QDiParentBarItem
  Friend WithEvents tbarQuery As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents tbarExtras As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents tbarStandard As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents oPropertySelector As QDuDropDownTree
  Friend WithEvents oParentBarContextInsertIntoFormula As QDiParentBarItem
  Friend WithEvents oParentBarContextDeleteFromFormula As QDiParentBarItem
  Friend WithEvents barInsertToken As QDiBarItem
  Friend WithEvents barDeleteToken As QDiBarItem
  Friend WithEvents barChangeEditDisplay As QDiBarItem
  Friend WithEvents barSaveElement As QDiBarItem
  Friend WithEvents barSaveAsElement As QDiBarItem
  Friend WithEvents barSaveAll As QDiBarItem
  Friend WithEvents tBarEditElement As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents barPasteAsChild As QDiBarItem
  Friend WithEvents oParentBarPredefined As QDiParentBarItem
  Friend WithEvents oParentBarPublish As QDiParentBarItem
  Friend WithEvents oBarPublishInBroadcaster As QDiBarItem
  Friend WithEvents oBarPublishInPortal As QDiBarItem
  Friend WithEvents oBarPublishInRole As QDiBarItem
  Friend WithEvents barPredefinedOldQueryDesinger As QDiBarItem
  Friend WithEvents barPredefinedDefault As QDiBarItem
  Friend WithEvents oButtonRestoreDefault As QDiButtonCommand
  Friend WithEvents oTextRestoreHint As QDiLabel
  Friend WithEvents tBarExit As Syncfusion.Windows.Forms.Tools.XPMenus.Bar
  Friend WithEvents oParentBarContextProperties As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
  Friend WithEvents barNewCondition As QDiBarItem
  Friend WithEvents oParentBarContextConditionArea As QDiParentBarItem
  Friend WithEvents barNewException As QDiBarItem
  Friend WithEvents oParentBarContextExceptionArea As QDiParentBarItem
  Friend WithEvents oParentBarContextSave As QDiParentBarItem
  Friend WithEvents barRefresh As QDiBarItem

#Region "member variables"


  Private mUndoRedoViewer As QDbUndoRedoViewer
  Private mIsDisposing As Boolean

  ''' <summary>
  ''' The field initializer creates the list, so it is never Nothing from construction onward, even
  ''' before OnNew runs. Because it is an ArrayList, items are stored as Object and must be cast
  ''' back by whoever reads them.
  ''' </summary>
  Private mViewControlList As New ArrayList()

#End Region

#Region "Properties"

  ''' <summary>
  ''' Both flags start False. The explicit initializers only restate the Boolean default, so
  ''' removing them changes nothing.
  ''' </summary>
  Private mIsOnNew As Boolean = False
  Private mIsInLoad As Boolean = False

  Private mExitToolbar As CommandBar

  ''' <summary>
  ''' This flag is left at the implicit Boolean default of False until some code sets it.
  ''' </summary>
  Private mToolbarsInitialized As Boolean
#End Region

  ''' <summary>
  ''' The timer is created at field initialization and declared WithEvents so that a Handles clause
  ''' can receive its Tick event. A Windows Forms timer raises Tick on the UI thread through the
  ''' message loop, so a handler can touch controls directly. It stays disabled until Start is
  ''' called or Enabled is set.
  ''' </summary>
  Private WithEvents mViewCommandUpdateTimer As New System.Windows.Forms.Timer

End Class
