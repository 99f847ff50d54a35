' Element edit form that shows a detail editor beside the oProperties property page and keeps both
' in step with the command context. The editor is registered through _DetailEditor, and the
' ISupportInitialize calls defer that registration until EndInit. Context changes decide which
' context the property page shows. The element's access level then enables or disables OK and
' chooses the window title, and a formula editor updates its read-only state. Property page edits
' reach the batching logic of the base form, and the cursor is mirrored onto the detail editor.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.common.appl
Imports System.ComponentModel

Friend Class QDfEditElement
 Implements ISupportInitialize

 Dim mInitializing As Boolean
 Dim mDetailEditor As IQDControl

 Public Sub New()
  MyBase.New()

  'This call is required by the Windows Form Designer.
  InitializeComponent()

 End Sub

 Public Sub Initialize(ByVal iDetailEditor As IQDControl, ByVal iApplicationData As QDbApplicationData)
  ' Init runs on every call, even when the manager already exists. The editor is registered before
  ' it receives the global technical-name setting and before InitContextMenu reads mDetailEditor.
  If pCommandManager Is Nothing Then pCommandManager = New QDbCommandManager(iApplicationData, Me)
  pCommandManager.Init()
  _DetailEditor = iDetailEditor
  _DetailEditor.TechnicalNamePresentation = QDgGlobal.TechnicalNamePresentation
  oToolbar.Bar = iApplicationData.MainWindow.tBarEditElement
  oProperties.AutoScroll = False
  InitContextMenu()
 End Sub

 Private Property _DetailEditor() As IQDControl
  Get
   Return mDetailEditor
  End Get
  Set(ByVal Value As IQDControl)
   ' During initialization only the field is stored; registration waits for EndInit.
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
  ' Assigning the same editor again does nothing. Assigning Nothing unhooks the old editor and
  ' MenuManager and leaves both off.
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
   ' Each new context opens the first tab and is passed to the shared ChangeEditDisplay and
   ' SaveElement commands.
   oProperties.TabControl.SelectedIndex = 0
   Dim lChangeEditDisplay As QDbCommandChangeEditDisplay = CType(QDbApplicationData.Commands.Item("ChangeEditDisplay"), QDbCommandChangeEditDisplay)
   lChangeEditDisplay.SetCommandContext(Value)
   Dim lSaveElement As QDbCommandSaveElement = CType(QDbApplicationData.Commands.Item("SaveElement"), QDbCommandSaveElement)
   lSaveElement.SetCommandContext(Value)
   ' OK is enabled only when the element's access is QDeAccessType.Change or higher. If the first
   ' view holds no QDbElement, OK keeps its previous state.
   If Value IsNot Nothing AndAlso Value.FirstView IsNot Nothing AndAlso Value.FirstView.ModelObject IsNot Nothing AndAlso TypeOf (Value.FirstView.ModelObject) Is QDbElement Then
    oOK.Enabled = CType(Value.FirstView.ModelObject, QDbElement).AccessAchieved >= QDeAccessType.Change
   End If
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

 Public Sub BeginInit() Implements ISupportInitialize.BeginInit
  ' Unregisters the current editor before the flag is set, so the clearing goes through
  ' RegisterDetailEditor.
  If _DetailEditor IsNot Nothing Then _DetailEditor = Nothing
  mInitializing = True
 End Sub
 Public Sub EndInit() Implements ISupportInitialize.EndInit
  ' A second EndInit does nothing.
  If mInitializing Then
   RegisterDetailEditor(mDetailEditor)
   mInitializing = False
  End If
 End Sub


#End Region


 Private Sub OnDispose(ByVal iDisposing As Boolean)
  If iDisposing Then
   ' The flag is cleared first so that assigning Nothing unregisters the editor rather than only
   ' storing it.
   mInitializing = False
   _DetailEditor = Nothing
   If pCommandManager IsNot Nothing Then pCommandManager = Nothing
  End If
 End Sub

 Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QueryDesigner.QDbCommandContext) Handles pCommandManager.ContextChanged
  ' Formula-edit contexts leave the page unchanged. Any other context is shown only if it equals
  ' the form's own; otherwise the page falls back to the form's context.
  If iCommandContext.AreaType <> QDeAreaType.FormulaEdit Then
   If iCommandContext.CompareTo(CommandContext) = 0 Then
    oProperties.CommandContext = iCommandContext
   Else
    oProperties.CommandContext = CommandContext
   End If
  End If

  If oProperties.CommandContext IsNot Nothing AndAlso oProperties.CommandContext.FirstView IsNot Nothing AndAlso oProperties.CommandContext.FirstView.ModelObject IsNot Nothing AndAlso TypeOf (oProperties.CommandContext.FirstView.ModelObject) Is QDbElement Then
   With CType(oProperties.CommandContext.FirstView.ModelObject, QDbElement)
    ' Example: access below Change disables OK and uses the EditorDisplayTitle description, so the
    ' form opens read-only. Change or higher enables OK with EditorTitle.
    If .AccessAchieved >= QDeAccessType.Change Then
     oOK.Enabled = True
     Me.Text = .Description(QDeDescriptionType.EditorTitle)
    Else
     oOK.Enabled = False
     Me.Text = .Description(QDeDescriptionType.EditorDisplayTitle)
    End If
   End With
  End If

  ' Runs after the access check, so a formula editor picks up the current context state.
  If TypeOf Me.DetailEditor Is QDuFormula Then
   CType(Me.DetailEditor, QDuFormula).UpdateReadonly()
  End If
 End Sub

 Protected Overrides Sub TechnicalNamePresentationHandler(ByVal iValue As QDeTechnicalNamePresentation)
  MyBase.TechnicalNamePresentationHandler(iValue)
  If DetailEditor IsNot Nothing Then DetailEditor.TechnicalNamePresentation = iValue
 End Sub

 Private Sub oPropertiesPropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Handles oProperties.PropertyItemChanged
  PropertyItemChangedHandler(iSource, iE)
 End Sub

 Public Overrides Property Cursor() As Cursor
  Get
   Return MyBase.Cursor
  End Get
  Set(ByVal Value As Cursor)
   ' Both the form and its detail editor show the same cursor.
   MyBase.Cursor = Value
   If DetailEditor IsNot Nothing Then DetailEditor.Cursor = Value
  End Set
 End Property


 Protected Overrides Function PropPageGet() As QDuPropPageBase
  ' Returning the page enables the PreSave and batching path of the base form for toolbar clicks.
  Return oProperties
 End Function

 Protected Overrides ReadOnly Property Toolbar() As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
  Get
   Return oToolbar
  End Get
 End Property

End Class
