' Wraps a header tree in a combo drop-down so that one item can be picked from a tree and its
' description shown as the combo text. The inner tree, its tooltip and its help-text controls are
' bound to WithEvents fields during construction, and their tooltips are always cancelled. Combo
' text follows the command manager's context only after InitCommandManager has supplied a manager.
' Clicking an item closes the popup unless the main window refuses to display the one selected
' model object. Opening the drop-down reselects the node whose text equals the combo text.
Option Explicit On

Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools.XPMenus
''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	: QDuDropDownTree
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This is a QDuHeaderTree in a ComboDropDown
''' </summary>
''' -----------------------------------------------------------------------------
Friend Class QDuDropDownTree
    Inherits System.Windows.Forms.UserControl
    Implements IQDControl
    Implements IQDEventDispatcher

#Region " Construction and Destruction "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        ' InitializeComponent must run first, because Init reads oTree and its inner tree.
        Me.InitializeComponent()
        Me.Init()

    End Sub

#End Region

#Region " Properties "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Command Manager
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private WithEvents mCommandManager As QDbCommandManager
    ''' <summary>
    ''' These WithEvents fields are assigned in Init, which hooks up the Handles clauses for tree
    ''' clicks and tooltip popups.
    ''' </summary>
    Private WithEvents mToolTipControl As Syncfusion.Windows.Forms.ToolTipAdv
    Private WithEvents mHelpTextControl As Syncfusion.Windows.Forms.ToolTipAdv
    Private WithEvents mTree As QDiTree

#End Region ' Properties

#Region " Initialization "

    Private Sub Init()

        ' The tree starts at the control's width and a fixed height of 300; SetTreeSize can
        ' replace this.
        Me.oTree.Size = New Size(Me.Width, 300)
        Me.mTree = Me.oTree.trvTree
        Me.mToolTipControl = Me.oTree.trvTree.ToolTipControl
        Me.mHelpTextControl = Me.oTree.trvTree.HelpTextControl

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Init Command Manager
    ''' </summary>
    ''' <param name="iCommandManager"></param>
    Public Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)

        ' Assigning the WithEvents field attaches oTree_SelectionChanged to this manager's
        ' ContextChanged, so the combo text does not follow selection until this is called.
        Me.mCommandManager = iCommandManager

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Set Form Texts
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
    End Sub 'IQDControl.InitTexts

    ''' <summary>
    ''' Initialize Context Menu
    ''' </summary>
    ''' <param name="iPopupMenuManager"></param>
    ''' <param name="iPopupMenu"></param>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu

    End Sub

    Protected Overridable Sub InitImageLists()

        Dim lImageList As ImageList = QDgGlobal.ImageList

    End Sub


    Private Sub IQDControl_InitImageLists() Implements IQDControl.InitImageLists

        Me.InitImageLists()

    End Sub

    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            ' The presentation is stored only in the inner tree.
            Return Me.oTree.TechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            Me.oTree.TechnicalNamePresentation = Value

        End Set
    End Property

#End Region ' Initialization

#Region " Member Functions "

    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
            Me.oTree.Cursor = Value

        End Set
    End Property

#Region " Implementation of IQDEventDispatcher "

    Public ReadOnly Property EventDispatcher() As dramevel.bi.et.QueryDesigner.QDdEventDispatcher Implements dramevel.bi.et.QueryDesigner.IQDEventDispatcher.EventDispatcher
        Get
            Return Me.oEventDispatcher
        End Get
    End Property

#End Region

    Public Sub SetTreeSize(ByVal iSize As System.Drawing.Size)
        ' Replaces the initial size set in Init.
        Me.oTree.Size = iSize

    End Sub

    ''' <summary>
    ''' If only one tree node is selected, then the description of this node is shown in the combo box
    ''' </summary>
    ''' <param name="iSender"></param>
    ''' <param name="iCommandContext"></param>
    Private Sub oTree_SelectionChanged(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext) Handles mCommandManager.ContextChanged

        Dim lFound As Boolean

        lFound = False
        ' Only a context with exactly one view is matched. The flat node list is searched for a
        ' node holding the same model object reference, and the loop does not stop, so the last
        ' match sets the text. Any other count, or no match, clears the text, e.g. two selected
        ' views give an empty combo.
        If iCommandContext.ViewsCount = 1 Then

            Dim lNode As QDbViewNode
            Dim lCollection As QDcView = Me.oTree.trvTree.GetAllNodesFlatList
            For Each lNode In lCollection
                If Not lNode.ModelObject Is Nothing Then
                    If lNode.ModelObject Is iCommandContext.View.ModelObject Then
                        Me.oComboDropDown.Text = lNode.ModelObject.Description(QDeDescriptionType.PropertySelector)
                        lFound = True
                    End If
                End If
            Next
        End If

        If Not lFound Then
            Me.oComboDropDown.Text = String.Empty
        End If

    End Sub

    Private Sub oTree_ItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles mTree.ItemClick

        'PTS 1130067: If property dialog is disabled the permanent info dialog should behave the same like the context menu item
        Dim lresult As Boolean = True

        Dim oModelObject As IQDView = Nothing
        Dim lCommandManager As QDbCommandManager = Nothing
        Dim lMainWindow As QDfMain = Nothing
        ' AndAlso stops evaluation when the count is not 1, so SelectedNodes(0) is never read for
        ' an empty selection.
        If Me.mTree.SelectedNodes.Count = 1 AndAlso TypeOf Me.mTree.SelectedNodes(0) Is QDbViewNode Then
            oModelObject = CType(Me.mTree.SelectedNodes(0), IQDView)
            If Not oModelObject.ModelObject Is Nothing Then
                lCommandManager = QDgGlobal.CommandManager(Me)
                If Not lCommandManager Is Nothing Then
                    lMainWindow = lCommandManager.ApplicationData.MainWindow
                    If Not lMainWindow Is Nothing Then
                        lresult = lMainWindow.CanDisplayProperty(oModelObject.ModelObject)
                    End If
                End If
            End If
        End If

        If lresult Then
            ' Closes the drop-down as a completed choice.
            Me.oComboDropDown.PopupContainer.HidePopup(Syncfusion.Windows.Forms.PopupCloseType.Done)
        End If

    End Sub

    Private Sub Tooltip_BeforePopup(ByVal sender As Object, ByVal args As CancelEventArgs) Handles mToolTipControl.BeforePopup, mHelpTextControl.BeforePopup

        ' Cancels every tooltip and help-text popup of the embedded tree.
        args.Cancel = True

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Set the tree node if the text has been manually set
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' -----------------------------------------------------------------------------
    Private Sub comboDropDown1_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles oComboDropDown.DropDown

        ' With empty text nothing changes. Otherwise the first node whose Text exactly equals the
        ' combo text is selected. Each element of the flat list is typed as QDbViewNode in the
        ' loop.
        If Me.oComboDropDown.Text <> String.Empty Then

            For Each oNode As QDbViewNode In Me.oTree.trvTree.GetAllNodesFlatList
                If oNode.Text = Me.oComboDropDown.Text Then
                    Me.oTree.SelectedNode = oNode
                    Exit For
                End If
            Next

        End If

    End Sub

#End Region ' Member Functions

End Class 'QDuDropDownTree
