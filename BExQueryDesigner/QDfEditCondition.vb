''' <summary>
''' Condition edit form that shows a detail editor beside the oProperties property page and keeps
''' both on the same command context. Assigning the editor through _DetailEditor registers it at
''' once, moving event dispatching and the MenuManager hook from the old editor to the new one.
''' Between BeginInit and EndInit the editor is only stored, and it is registered at EndInit. When
''' the command manager reports a context change, the condition control is refreshed, and
''' pPreventPropertyChange keeps that refresh from being sent back as a PropertyChange command.
''' </summary>
Friend Class QDfEditCondition
 Implements System.ComponentModel.ISupportInitialize

 Dim mInitializing As Boolean
 Dim mDetailEditor As IQDControl

 Public Sub New()
  MyBase.New()

  'This call is required by the Windows Form Designer.
  InitializeComponent()

 End Sub

 Public Sub Initialize(ByVal iDetailEditor As IQDControl, ByVal iApplicationData As QDbApplicationData)
  ' The command manager is created on the first call only and reused after that. The editor must
  ' be set before InitContextMenu, which reads mDetailEditor.
  If pCommandManager Is Nothing Then pCommandManager = New QDbCommandManager(iApplicationData, Me)
  _DetailEditor = iDetailEditor
  oToolbar.Bar = iApplicationData.MainWindow.tBarEditElement
  oProperties.AutoScroll = False
  InitContextMenu()
  DetailEditor.InitCommands()
 End Sub

 Private Property _DetailEditor() As IQDControl
  Get
   Return mDetailEditor
  End Get
  Set(ByVal Value As IQDControl)
   ' While initializing, only the field is set, so no dispatching is switched until EndInit.
   If mInitializing Then
    mDetailEditor = Value
   Else
    RegisterDetailEditor(Value)
   End If
  End Set
 End Property

 Public ReadOnly Property DetailEditor() As IQDControl
  Get
   Return mDetailEditor
  End Get
 End Property

 Private Sub RegisterDetailEditor(ByVal iDetailEditor As IQDControl)
  Dim lNewEditor As Control
  Dim lOldEditor As Control = CType(oProperties.DetailEditor, Control)
  lNewEditor = CType(iDetailEditor, Control)
  mDetailEditor = iDetailEditor
  ' Assigning the editor that oProperties already holds does nothing. Assigning Nothing unhooks
  ' the old editor and MenuManager, and MenuManager stays unhooked.
  If lOldEditor IsNot iDetailEditor Then
   If lOldEditor IsNot Nothing Then
    EventDispatcher.SetDispatchEvents(lOldEditor, False)
    EventDispatcher.SetDispatchEvents(MenuManager, False)
   End If
   oProperties.DetailEditor = iDetailEditor
   If iDetailEditor IsNot Nothing Then
    EventDispatcher.SetDispatchEvents(lNewEditor, True)
    EventDispatcher.SetDispatchEvents(MenuManager, True)
   End If
  End If
 End Sub


#Region "IQDForm implementation"


 Public Overrides Property CommandContext() As QDbCommandContext
  Get
   Return MyBase.CommandContext
  End Get
  Set(ByVal Value As QDbCommandContext)
   MyBase.CommandContext = Value
   oProperties.CommandContext = Value
   ' Each new context opens the first tab and is also passed to the shared ChangeEditDisplay and
   ' SaveElement commands.
   oProperties.TabControl.SelectedIndex = 0
   Dim lChangeEditDisplay As QDbCommandChangeEditDisplay = CType(QDbApplicationData.Commands.Item("ChangeEditDisplay"), QDbCommandChangeEditDisplay)
   lChangeEditDisplay.SetCommandContext(Value)
   Dim lSaveElement As QDbCommandSaveElement = CType(QDbApplicationData.Commands.Item("SaveElement"), QDbCommandSaveElement)
   lSaveElement.SetCommandContext(Value)
  End Set
 End Property

 Private Sub InitContextMenu()
  mDetailEditor.InitContextMenu(PopupMenusManager, PopupMenu)
 End Sub

#End Region

#Region "IQDControl implementation"

 Public Overrides ReadOnly Property EventDispatcher() As QDdEventDispatcher
  Get
   Return oEventDispatcher
  End Get
 End Property

#End Region

#Region "ISupportInitialize implementation"

 Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
  ' Unregisters the current editor before the flag is raised, so the clearing goes through
  ' RegisterDetailEditor.
  If _DetailEditor IsNot Nothing Then _DetailEditor = Nothing
  mInitializing = True
 End Sub
 Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
  ' A repeated EndInit does nothing.
  If mInitializing Then
   RegisterDetailEditor(mDetailEditor)
   mInitializing = False
  End If
 End Sub


#End Region


 Private Sub OnDispose(ByVal iDisposing As Boolean)
  If iDisposing Then
   ' The flag is cleared first so that assigning Nothing really unregisters the editor instead of
   ' only storing it.
   mInitializing = False
   _DetailEditor = Nothing
   If pCommandManager IsNot Nothing Then pCommandManager = Nothing
  End If
 End Sub

 Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QueryDesigner.QDbCommandContext) Handles pCommandManager.ContextChanged
  Dim lCondition As QDuCondition = CType(DetailEditor, QDuCondition)
  ' Blocks ExecutePropertyChange while the control is refreshed from the model.
  pPreventPropertyChange = True
  ' For this form's context, refresh the page and the dialog. For the condition control's own
  ' context, refresh the dialog and rebuild its condition lines. Any other context is ignored.
  If iCommandContext.CompareTo(CommandContext) = 0 Then
   oProperties.CommandContext = iCommandContext
   lCondition.ToDialog()
  ElseIf iCommandContext.CompareTo(lCondition.CommandContext) = 0 Then
   lCondition.ToDialog()
   lCondition.ToConditionLines()
  End If
  pPreventPropertyChange = False
 End Sub

 Protected Overrides Sub TechnicalNamePresentationHandler(ByVal iValue As QDeTechnicalNamePresentation)
  MyBase.TechnicalNamePresentationHandler(iValue)
  ' Passes the naming mode on to the hosted editor as well.
  If DetailEditor IsNot Nothing Then DetailEditor.TechnicalNamePresentation = iValue
 End Sub

 Private Sub oPropertiesPropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Handles oProperties.PropertyItemChanged
  Me.PropertyItemChangedHandler(iSource, iE)
 End Sub

 ''' <summary>
 ''' Returning the page enables the PreSave and batching path of the base form for toolbar clicks.
 ''' </summary>
 Protected Overrides Function PropPageGet() As QDuPropPageBase
  Return oProperties
 End Function

 Protected Overrides ReadOnly Property Toolbar() As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
  Get
   Return oToolbar
  End Get
 End Property

End Class
