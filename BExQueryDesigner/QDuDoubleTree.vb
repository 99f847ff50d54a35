' Provides a two-pane filter picker that places two header trees side by side, the left for static
' filter values and the right for dynamic start values. Most configuration calls are fanned out to
' both trees, so they share one context menu, cursor and technical-name presentation. A splitter
' between the panes is centred when the control loads. The event dispatcher exposed to callers is
' the one held by the control itself.
Option Explicit On

''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	 : QDuDoubleTree
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class displays two QDuHeaderTrees to choose filter values from
''' </summary>
''' -----------------------------------------------------------------------------
Friend Class QDuDoubleTree
    Inherits System.Windows.Forms.UserControl
    Implements IQDControl
    Implements IQDEventDispatcher

    ''' <summary>
    ''' Splitter position as a fraction of the control width; OnLoad sets it to 0.5 to match the
    ''' centred split.
    ''' </summary>
    Private mSplitterRelativePosition As Single
    Private mSplitterMovedByProgram As Boolean

    Public Sub New()
        MyBase.New()

        '/ This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

    End Sub 'New

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Set Form Texts
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts

        ' Each tree gets a header and a background hint, and the hint is switched on so an empty
        ' pane shows what can be dropped into it.
        Me.LeftTree.HeaderText = QDgGlobal.TextPool("053", "Static filter")
        Me.LeftTree.BackgroundText = QDgGlobal.TextPool("237", "Drop filter values here")
        Me.LeftTree.DisplayBackgroundText = True

        Me.RightTree.HeaderText = QDgGlobal.TextPool("054", "Dynamic filter")
        Me.RightTree.BackgroundText = QDgGlobal.TextPool("238", "Drop start values here")
        Me.RightTree.DisplayBackgroundText = True

    End Sub 'IQDControl.InitTexts

    ''' <summary>
    ''' Initialize Context Menu
    ''' </summary>
    ''' <param name="iPopupMenuManager"></param>
    ''' <param name="iPopupMenu"></param>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu

        ' Both trees attach to the same popup manager and menu instance.
        Me.LeftTree.InitContextMenu(iPopupMenuManager, iPopupMenu)
        Me.RightTree.InitContextMenu(iPopupMenuManager, iPopupMenu)

    End Sub

    Protected Overridable Sub InitImageLists()

        Dim lImageList As ImageList = QDgGlobal.ImageList

    End Sub

    ''' <summary>
    ''' The explicit interface member forwards to the overridable method, so a subclass override is
    ''' also reached through IQDControl.
    ''' </summary>
    Private Sub IQDControl_InitImageLists() Implements IQDControl.InitImageLists

        Me.InitImageLists()

    End Sub

    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation _
        Implements IQDControl.TechnicalNamePresentation

        Get
            ' Only the left tree is read. The setter writes both trees, so the left value stands
            ' for both as long as changes go through this property.
            Return Me.LeftTree.TechnicalNamePresentation

        End Get

        Set(ByVal Value As QDeTechnicalNamePresentation)
            Me.LeftTree.TechnicalNamePresentation = Value
            Me.RightTree.TechnicalNamePresentation = Value

        End Set

    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' Integer division centres the splitter, e.g. width 400 and splitter width 4 give (400 -
        ' 4) \ 2 = 198.
        Me.oSplitter.SplitPosition = (Me.Width - Me.oSplitter.Width) \ 2
        Me.mSplitterRelativePosition = 0.5

        ' The base call comes after positioning, so Load handlers already see the centred
        ' splitter.
        MyBase.OnLoad(e)

    End Sub

    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
            ' The cursor is pushed into both child trees so it shows over the whole control, not
            ' only its free area.
            Me.LeftTree.Cursor = Value
            Me.RightTree.Cursor = Value

        End Set
    End Property

#Region " Implementation of IQDEventDispatcher "

    Public ReadOnly Property EventDispatcher() As dramevel.bi.et.QueryDesigner.QDdEventDispatcher Implements dramevel.bi.et.QueryDesigner.IQDEventDispatcher.EventDispatcher
        Get
            Return oEventDispatcher
        End Get
    End Property

#End Region

End Class 'QDuDoubleTree
