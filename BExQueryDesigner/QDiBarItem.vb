#Region "Imports"

Imports System.Windows.Forms
Imports SystemW = System.Windows

Imports dramevel.bi.et.common.appl
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports Syncfusion.Windows.Forms
#End Region

''' <summary>
''' wrapper class that handles a QD Command inside a ToolBarItem of Syncfusion.
''' It contains the Command to be executed, and the style of presentation.
''' It can get itself enabled and pressed, and can symbolize the result of
''' a switch-type command
''' </summary>
Friend Class QDiBarItem
    Inherits Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Implements IQDBarItem

#Region "handle shortcuts"

#Region "Handle Toolbar clicks by shortcuts e.g. in M$ PropertyGrid"

    ''' <summary>
    ''' This event is shared across all bar items. Any handler can set iCancel to True to keep
    ''' the click from reaching base processing.
    ''' </summary>
    Public Shared Event ToolbarClicked(ByRef iCancel As Boolean)

    Public Shared Sub OnToolbarClicked(ByRef iCancel As Boolean)
        RaiseEvent ToolbarClicked(iCancel)
    End Sub

    Public Shared Function IsToolbarClick() As Boolean
        ' Always returns True, so every click that passes the visibility and enabled check
        ' raises ToolbarClicked.
        Return True
    End Function

    Protected Overrides Sub OnItemClicked(ByVal args As System.EventArgs)
        'IMPORTANT: Evaluate click and flag gets set more than once.
        '           Hence, it is cleared after first read (ReadOnly-Prop)
        mEvaluateClick = True

        'do basic processing
        Dim sCancel As Boolean
        ' Clicks on hidden or disabled items are dropped, but EvaluateClick is still set while
        ' this method runs.
        If Me.Visible AndAlso Me.Enabled Then
            If IsToolbarClick() Then
                OnToolbarClicked(sCancel)
            End If
            If Not sCancel Then
                MyBase.OnItemClicked(args)
            End If
        End If

        ' Cleared on exit so the flag is set only during click processing, and any read after
        ' that sees False.
        mEvaluateClick = False
    End Sub

#End Region

#Region "Disable Shortcuts"

    ' Some popupwindows are vow modal. This wood mean, that the shortcuts could override
    ' our new focus control, what we want to avoid.
    Private Shared msShortcutCount As Integer
    Private mShortcut As System.Windows.Forms.Shortcut

    ''' <summary>
    ''' Handles disabling and enabling shortcuts
    ''' </summary>
    ''' <param name="iDisable">if true, all shortcuts will be disabled. Enable otherwise</param>
    ''' <remarks></remarks>
    Private Shared Event DisableShortcuts(ByVal iDisable As Boolean)

    ''' <summary>
    ''' if shortcuts are supressed, disable the shortcuts; enable them as soon as the
    ''' first call to EnableShhortcuts is met. Keeps track of different callers
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub OnDisableShortcuts()
        ' Raised on a shared event, so every bar item handling it switches together. Shortcuts
        ' stay off while the count is above zero.
        RaiseEvent DisableShortcuts(msShortcutCount > 0)
    End Sub

    ''' <summary>
    ''' Increase number of suppressions and actually suppress if necessary
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SuppressShortcuts()
        ' The count never goes below zero, so suppressions nest: two SuppressShortcuts calls
        ' need two EnableShortcuts calls, and extra enables are absorbed.
        If 0 > msShortcutCount Then msShortcutCount = 0
        msShortcutCount = msShortcutCount + 1
        OnDisableShortcuts()
    End Sub

    ''' <summary>
    ''' decrease number of shutdowns and actually enable if necessary
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub EnableShortcuts()
        msShortcutCount = msShortcutCount - 1

        If 0 > msShortcutCount Then msShortcutCount = 0
        OnDisableShortcuts()
    End Sub

    ''' <summary>
    ''' enables shortcuts regardless of current suppress-level
    ''' </summary>
    ''' <remarks>critical</remarks>
    Public Shared Sub EnableShortcutsForce()
        ' Resets all nesting at once. Outstanding suppressions no longer count, and their
        ' later EnableShortcuts calls are absorbed by the clamp at zero.
        msShortcutCount = 0
        OnDisableShortcuts()
    End Sub

    ''' <summary>
    ''' overrides general bar item behavior; keeps track of event-assignment
    ''' </summary>
    ''' <param name="iDisable"></param>
    ''' <remarks></remarks>
    Private Sub DisableShortcutsHandler(ByVal iDisable As Boolean) Handles Me.DisableShortcuts
        If iDisable Then
            ' Only the base value is cleared, while mShortcut keeps the assigned shortcut so
            ' it can be restored.
            MyBase.Shortcut = System.Windows.Forms.Shortcut.None
        Else
            MyBase.Shortcut = mShortcut
        End If
    End Sub

    ''' <summary>
    ''' detaches this item from the shared shortcut event
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler DisableShortcuts, AddressOf DisableShortcutsHandler
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' overrides general bar item behavior; keeps track of property assignment
    ''' </summary>
    ''' <value></value>
    ''' <remarks>non-critical</remarks>
    Overrides Property Shortcut() As System.Windows.Forms.Shortcut
        Get
            Return MyBase.Shortcut
        End Get
        Set(ByVal Value As System.Windows.Forms.Shortcut)
            ' Applied at once even while shortcuts are suppressed; the next suppression event
            ' clears it again.
            MyBase.Shortcut = Value
            mShortcut = Value
        End Set
    End Property

#End Region

#End Region

#Region "Command handling"

    ''' <summary>
    ''' the developer-ID of the command represented by this class. mostly copied
    ''' from QDiButtonCommand.
    ''' We set this member dirctly and don't keep an additional static source
    ''' as such here a toolbuttons occur only temporarily in special contextmenus.
    ''' For complete improvement, it woud be favourable to put all common behavior
    ''' here and have QDiButtonCommand dericve from this class or modify implements
    ''' for IQDBarItem
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents mCommand As QDbCommandBase

    ''' <summary>
    ''' the command represented by this class
    ''' </summary>
    ''' <value>this class supports setting the value exactly once</value>
    ''' <remarks></remarks>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> Public Property Command() As QDbCommandBase Implements IQDBarItem.Command
        Get
            Return mCommand
        End Get
        Set(ByVal Value As QDbCommandBase)
            'make sure command never mutates
            Log.Trace.Assert(mCommand Is Nothing OrElse mCommand Is Value, QDgGlobal.DisplayClassAndMethod & "- Changing of commands is not suppported")

            mCommand = Value

            'update visible state, text and icon if possible
            If Not mCommand Is Nothing Then
                ' The MenuBar description becomes the item text. CommandChanged later
                ' refreshes text, icon, state and tooltip.
                Me.Text = mCommand(QDeDescriptionType.MenuBar)
                mCommand.UpdateVisibleState(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overridden only to implement IQDBarItem.Tag, with the value stored in the base.
    ''' </summary>
    Public Overrides Property Tag() As Object Implements IQDBarItem.Tag
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal Value As Object)
            MyBase.Tag = Value
        End Set
    End Property

    ''' <summary>
    ''' flag to be set e.g. in the preview pane in order to
    ''' determine if the corresponding toolbar bar item is to be
    ''' highlighted
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property IsDoubleclick() As Boolean Implements IQDBarItem.IsDoubleclick
        Get
            Return mIsDoubleclick
        End Get
        Set(ByVal Value As Boolean)
            mIsDoubleclick = Value
        End Set
    End Property
    Private mIsDoubleclick As Boolean

    ''' <summary>
    ''' Indicates to synfusion whether to highlight the current item. Should be set
    ''' to the highlight-state of the related no 
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ''' <seealso cref="IsDoubleClick"></seealso>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property IsHighlighted() As Boolean Implements IQDBarItem.IsHighlighted
        Get
            Return mIsHighlighted
        End Get
        Set(ByVal Value As Boolean)
            mIsHighlighted = Value
        End Set
    End Property
    Private mIsHighlighted As Boolean

    ''' <summary>
    ''' set on click and automatically reset on reading
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property EvaluateClick() As Boolean Implements IQDBarItem.EvaluateClick
        Get
            ' Read-once: the first read during a click returns True and clears the flag, so
            ' later reads return False.
            Dim sResult As Boolean = mEvaluateClick
            mEvaluateClick = False
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' implementation for <see cref=" EvaluateClick"></see>
    ''' </summary>
    ''' <remarks></remarks>
    Private mEvaluateClick As Boolean

#Region "update on Command.CommandChanged "

    Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, _
                                      ByVal iE As QDaEventArgs) _
        Handles mCommand.CommandChanged
        If mCommand Is Nothing Then Return

        Me.ImageIndex = mCommand.IconId
        MyBase.Text = mCommand(QDeDescriptionType.MenuBar)
        MyBase.Visible = mCommand.Visible

        MyBase.Enabled = mCommand.Enabled
        ' The tooltip is the command's tooltip text followed by a space and the shortcut text.
        MyBase.Tooltip = String.Format("{0} {1}", mCommand(QDeDescriptionType.Tooltip), ShortcutText)
    End Sub

    Private Sub CheckedChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As Boolean) _
    Handles mCommand.CheckChanged
        ' Checked mirrors the command's check state, and the tooltip is rebuilt alongside it.
        MyBase.Checked = iE
        MyBase.Tooltip = String.Format("{0} {1}", mCommand(QDeDescriptionType.Tooltip), ShortcutText)
    End Sub

#End Region

    Overrides Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

#End Region

#Region "Init"

    ''' <summary>
    ''' default construction so the class can be sited by the designer
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Reacts on Font changes"

    ''' <summary>
    ''' Shared by all items. While it is False, no item is drawn bold.
    ''' </summary>
    Public Shared IsContextMenuPaint As Boolean

    ''' <summary>
    ''' Sets the font of the item either to bold or to the normal font
    ''' </summary>
    ''' <remarks></remarks>
    ''' <param name="args">contains the font of the item</param>
    Protected Overrides Sub OnProvideFontInfo(ByVal args As Syncfusion.Windows.Forms.Tools.XPMenus.ProvideFontInfoEventArgs)
        ' Static locals are shared by all instances. Both fonts come from the font of the
        ' first item asked, and later items reuse them regardless of their own font.
        Static sBoldFont As System.Drawing.Font
        Static sNormalFont As System.Drawing.Font

        If sNormalFont Is Nothing Then
            sNormalFont = args.Font
            sBoldFont = New System.Drawing.Font(sNormalFont, System.Drawing.FontStyle.Bold)
        End If

        ' Bold applies only during context-menu painting, and only to a highlighted and
        ' enabled item.
        If IsContextMenuPaint AndAlso Me.IsHighlighted AndAlso Me.Enabled Then
            args.Font = sBoldFont
        Else
            args.Font = sNormalFont
        End If


    End Sub

    ''' <summary>
    ''' returns whether this menu Is to be highlighted, indicating
    ''' its kind of doubleclick. (Hot). Doesn't take into account
    ''' the bar item's enabled-state
    ''' </summary>
    ''' <returns>the highlight-state of this item</returns>
    ''' <remarks></remarks>
    ''' <seealso cref="IQDBarItem.ShouldBeHighlighted()"/>
    Public Function ShouldBeHighlighted() As Boolean _
    Implements IQDBarItem.ShouldBeHighlighted
        ' Returns True only when IsDoubleclick is set and the item is enabled.
        If Not Me.IsDoubleclick OrElse Not Me.Enabled Then
            Return False
        End If

        Return True
    End Function


#End Region

#Region "XPMenus fails in this case and draws in gray"

    Public Overrides Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

#End Region


End Class
