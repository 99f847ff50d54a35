' Base edit form that gathers property-page changes into a single PropertyChange command and wires
' up the toolbar, the accept button and the F12 key. PropertyItemChangedHandler collects distinct
' properties. They are sent when the outermost EndInitCommand closes its Begin/End pair, or when a
' toolbar click runs the property page's PreSave. Derived forms supply the page through
' PropPageGet and the toolbar through Toolbar, and both return Nothing here, which disables those
' paths.
Imports dramevel.bi.et.common.appl

Friend Class QDfEditBase
 Implements IQDPropPageContainer

#Region "Declarations"


 ''' <summary>
 ''' Windows key-down message code (0x100), tested in ProcessKeyPreview.
 ''' </summary>
 Private Const WM_KEYDOWN As Integer = 256

 Private mAcceptButton As System.Windows.Forms.IButtonControl
 Private mAcceptButtonInitialized As Boolean
 Protected pPreventPropertyChange As Boolean

#End Region

#Region "Form handling"

 Protected Overrides Sub OnLoad(ByVal e As EventArgs)
  MyBase.OnLoad(e)
  AddHandler QDiBarItem.ToolbarClicked, AddressOf ToolbarClickedHandler
  ' Keeps the accept button set at design time so AcceptButtonChange(Nothing) and OnClosed can put
  ' it back.
  mAcceptButton = AcceptButton
  mAcceptButtonInitialized = True
 End Sub

 Protected Overrides Sub OnClosed(ByVal e As EventArgs)
  MyBase.OnClosed(e)
  RemoveHandler QDiBarItem.ToolbarClicked, AddressOf ToolbarClickedHandler
  If mAcceptButtonInitialized Then AcceptButton = mAcceptButton
 End Sub

 Public Overridable Sub AcceptButtonChange(ByVal iNewAcceptButton As IButtonControl)
  ' Before OnLoad has captured the original button, requests are ignored, so the original cannot
  ' be lost.
  If mAcceptButtonInitialized Then
   If iNewAcceptButton Is Nothing Then
    AcceptButton = mAcceptButton
   Else
    AcceptButton = iNewAcceptButton
   End If
  End If
 End Sub

#End Region

 Dim mDeferCommand As Integer

 ''' <summary>
 ''' Works as a nesting counter: Begin, Begin, End, End gives 1, 2, 1, 0, and only the final End
 ''' sends the collected change.
 ''' </summary>
 Public Sub BeginInitCommand() Implements IQDPropPageContainer.BeginInitCommand
  ' Only the outermost Begin discards the changes collected so far.
  If mDeferCommand = 0 Then mProperties.Clear()
  mDeferCommand = mDeferCommand + 1
 End Sub

 Public Sub EndInitCommand() Implements IQDPropPageContainer.EndInitCommand
  mDeferCommand = mDeferCommand - 1
  Log.Debug.Assert(mDeferCommand >= 0, QDgGlobal.DisplayClassAndMethod() & "- To many calls to EndInitCommand", "")
  If mDeferCommand = 0 Then ExecutePropertyChange(False)
 End Sub

 Dim mProperties As New ArrayList()

 Public Sub PropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Implements IQDPropPageContainer.PropertyItemChangedHandler
  Dim lProperty As QDpPropertyMulti = iE.PropertyItem.ToPropertyMulti
  If Not mProperties.Contains(lProperty) Then mProperties.Add(lProperty)
 End Sub

 Private Sub ExecutePropertyChange(ByVal iForce As Boolean)
  ' Nothing is sent for an empty batch, while pPreventPropertyChange is set, or when there is no
  ' command context.
  If mProperties.Count = 0 OrElse pPreventPropertyChange OrElse CommandContext Is Nothing Then Exit Sub
  Dim lPropertyChange As QDbCommandPropertyChange = Nothing
  lPropertyChange = DirectCast(CommandManager.CommandGet("PropertyChange", CommandContext), QDbCommandPropertyChange)
  lPropertyChange.Properties = mProperties.ToArray()
  CommandManager.DoExecuteCommand(lPropertyChange)
 End Sub

 Private Sub ToolbarClickedHandler(ByRef ioCancel As Boolean) Implements IQDPropPageContainer.ToolbarClickedHandler
  If Not ioCancel AndAlso PropPageGet() IsNot Nothing Then
   ' Cleared first so that only properties reported after this point, for example during PreSave,
   ' are sent. A False result from PreSave cancels the toolbar action.
   mProperties.Clear()
   ioCancel = Not PropPageGet.PreSave()
   ExecutePropertyChange(True)
   mProperties.Clear()
  End If
 End Sub

 Protected Overridable Function PropPageGet() As QDuPropPageBase
  Return Nothing
 End Function


 Public Sub New()
  MyBase.New()

  ' This call is required by the Windows Form Designer.
  InitializeComponent()

  ' Add any initialization after the InitializeComponent() call

 End Sub

 Public IsVisibleChangeable As Boolean = True

 Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
  If IsVisibleChangeable Then MyBase.SetVisibleCore(value)
 End Sub

 Protected Overridable ReadOnly Property Toolbar() As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
  Get
   Return Nothing
  End Get
 End Property

 Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
  Dim lIsProcessed As Boolean = False
  If m.Msg = WM_KEYDOWN Then
   ' The low 16 bits of WParam hold the virtual key code.
   Dim lKey As Keys = CType(m.WParam.ToInt32 And &HFFFF, Keys)
   ' F12 clicks the third toolbar item. It counts as handled even with no toolbar, so it never
   ' reaches the base handler.
   If lKey = Keys.F12 Then
    If Toolbar IsNot Nothing Then
     Toolbar.Bar.Items.Item(2).PerformClick()
    End If
    lIsProcessed = True
   End If
  End If
  If Not lIsProcessed Then lIsProcessed = MyBase.ProcessKeyPreview(m)
  Return lIsProcessed
 End Function

End Class
