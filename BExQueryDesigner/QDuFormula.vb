' Provides a formula editor: a token edit control shows the formula's tokens, on-screen keys
' insert digits, brackets, separators and operators, and a double tree beside it receives this
' control's context menu, cursor and technical-name setting. Assigning Formula binds it to the
' edit control, wires every key to the formula's token collection and the edit control, and then
' sets the keys' enabled state from the formula's access right. Typed characters are routed to the
' same keys. Backspace and Delete collect view tokens and run the command manager's "DeleteToken"
' command. A Reloaded event from the bound formula repeats the whole binding.
Option Explicit On
Option Strict On

Imports System.Design
Imports System.Drawing
Imports System.Resources
Imports System.Windows.Forms
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Partial Friend Class QDuFormula
    Inherits UserControl
    Implements IQDControl
    Implements IQDEventDispatcher

#Region "Construction + Destruction"
    ''' <summary>
    ''' OnNew sets properties of Button1 and oEditControl, which exist only once InitializeComponent
    ''' has created them.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        OnNew()

    End Sub

#End Region

    Private mPopupMenuViewer As PopupMenusManager

#Region "IQDUIElement Members"
    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
    End Sub
#End Region

#Region "IQDContextMenuActor Members"
    '$A herkömmliche Commands.
    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub

    ''' <summary>
    ''' One popup menu instance is given both to the double tree and, as the XP context menu, to the
    ''' edit control, so both children share the same menu.
    ''' </summary>
    Public Overridable Sub InitContextMenu( _
        ByVal iPopupMenuManager As PopupMenusManager, _
        ByVal iPopupMenu As PopupMenu) Implements IQDControl.InitContextMenu
        oDoubleTree.InitContextMenu(iPopupMenuManager, iPopupMenu)
        iPopupMenuManager.SetXPContextMenu(Me.oEditControl, iPopupMenu)
    End Sub

#End Region

#Region "IQDImagelistProvider Members"
    Protected Overridable Sub InitImageLists() Implements IQDControl.InitImageLists
        Dim iImageList As ImageList = QDgGlobal.ImageList
        'Übernahme von Bildern ist in jeder abgeleiteten Klasse erforderlich. 
    End Sub

#End Region

#Region "UI State change"
    ''' <summary>
    ''' The getter reads only the double tree, while the setter writes to both children, so they
    ''' stay in step only when the value is changed through this property.
    ''' </summary>
    Public Overridable Property TechnicalNamePresentation() As dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return oDoubleTree.TechnicalNamePresentation
        End Get
        Set(ByVal Value As dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation)
            'Propagate presentation setting
            oDoubleTree.TechnicalNamePresentation = Value
            EditControl.TechnicalNamePresentation = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Digits are passed as literal text and the other keys as token objects, each with the bound
    ''' formula's token collection and the edit control; reading Formula.Tokens needs a formula to
    ''' be bound.
    ''' </summary>
    Private Sub InitButtons()
        oKey9.Init("9", Formula.Tokens, Me.oEditControl)
        oKey8.Init("8", Formula.Tokens, Me.oEditControl)
        oKey7.Init("7", Formula.Tokens, Me.oEditControl)
        oKey6.Init("6", Formula.Tokens, Me.oEditControl)
        oKey5.Init("5", Formula.Tokens, Me.oEditControl)
        oKey4.Init("4", Formula.Tokens, Me.oEditControl)
        oKey3.Init("3", Formula.Tokens, Me.oEditControl)
        oKey2.Init("2", Formula.Tokens, Me.oEditControl)
        oKey1.Init("1", Formula.Tokens, Me.oEditControl)
        oKey0.Init("0", Formula.Tokens, Me.oEditControl)
        oKeyBracketLeft.Init(New QDbFormulaTokenBracketOpen, Formula.Tokens, Me.oEditControl)
        oKeyBracketRight.Init(New QDbFormulaTokenBracketClose, Formula.Tokens, Me.oEditControl)
        oKeyDot.Init(New QDbFormulaTokenDecimalSeparator, Formula.Tokens, Me.oEditControl)
        oKeyComma.Init(New QDbFormulaTokenComma, Formula.Tokens, Me.oEditControl)
        ' Operator keys take the shared operator instances looked up by symbol in
        ' QDbFormula.Operators, while bracket, decimal separator and comma keys each get a new
        ' token object.
        oKeyAdd.Init(QDbFormula.Operators("+"), Formula.Tokens, Me.oEditControl)
        oKeySubtract.Init(QDbFormula.Operators("-"), Formula.Tokens, Me.oEditControl)
        oKeyMultiply.Init(QDbFormula.Operators("*"), Formula.Tokens, Me.oEditControl)
        oKeyDivide.Init(QDbFormula.Operators("/"), Formula.Tokens, Me.oEditControl)
        oKeyPotenz.Init(QDbFormula.Operators("**"), Formula.Tokens, Me.oEditControl)
        oKeyUser1.Init(QDbFormula.Operators("%"), Formula.Tokens, Me.oEditControl)
        oKeyUser2.Init(QDbFormula.Operators("%A"), Formula.Tokens, Me.oEditControl)

        ' Runs last so the freshly initialised keys take their enabled state from the new formula.
        UpdateReadonly()
    End Sub

    Private Sub OnNew()
        ' The debug button is visible only when QDgDebug.IsDebugUser returns True.
        Me.Button1.Visible = QDgDebug.IsDebugUser()
        Me.oEditControl.Font = New System.Drawing.Font( _
            "Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
            System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

    ''' <summary>
    ''' Editing is allowed when the formula's achieved access is at least selection; below that, all
    ''' 21 keys are disabled and the edit control becomes read-only. With no formula bound, nothing
    ''' is changed and the controls keep their previous state.
    ''' </summary>
    Public Sub UpdateReadonly()
        Dim bEditable As Boolean = False
        'ReadOnly wenn Element ohne Zugriff.
        If mFormula IsNot Nothing Then
            bEditable = mFormula.AccessAchieved() >= QDeAccessRight.selection
            oKey9.Enabled = bEditable
            oKey8.Enabled = bEditable
            oKey7.Enabled = bEditable
            oKey6.Enabled = bEditable
            oKey5.Enabled = bEditable
            oKey4.Enabled = bEditable
            oKey3.Enabled = bEditable
            oKey2.Enabled = bEditable
            oKey1.Enabled = bEditable
            oKey0.Enabled = bEditable
            oKeyBracketLeft.Enabled = bEditable
            oKeyBracketRight.Enabled = bEditable
            oKeyDot.Enabled = bEditable
            oKeyComma.Enabled = bEditable
            oKeyAdd.Enabled = bEditable
            oKeySubtract.Enabled = bEditable
            oKeyMultiply.Enabled = bEditable
            oKeyDivide.Enabled = bEditable
            oKeyPotenz.Enabled = bEditable
            oKeyUser1.Enabled = bEditable
            oKeyUser2.Enabled = bEditable
            oEditControl.ReadOnly = Not bEditable
        End If
    End Sub

    ''' <summary>
    ''' Setting the cursor also sets it on the double tree and the edit control, so the whole
    ''' control shows one cursor.
    ''' </summary>
    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value

            'Propagate to Child windows
            oDoubleTree.Cursor = Value
            oEditControl.Cursor = Value
        End Set
    End Property


#Region "Element Handling"
    ''' <summary>
    ''' WithEvents makes the Reloaded handler follow whichever formula is assigned to this field;
    ''' assigning Nothing ends the subscription.
    ''' </summary>
    Private WithEvents mFormula As QDbFormula

    ''' <summary>
    ''' Assigning through the Formula property rather than the field means the edit control binding,
    ''' key initialisation and read-only refresh are all repeated for the reloaded object.
    ''' </summary>
    Private Sub ReloadFromServerHandler( _
        ByVal iSender As Object, ByVal ie As QDaEventArgs) Handles mFormula.Reloaded
        Formula = DirectCast(iSender, QDbFormula)
    End Sub

    ''' <summary>
    ''' Needs a bound formula; with mFormula set to Nothing, reading Tokens throws a
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property Tokens() As QDcFormulaToken
        Get
            Return mFormula.Tokens
        End Get
    End Property

    Public ReadOnly Property EditControl() As QDiEditControl
        Get
            Return oEditControl
        End Get
    End Property

    Public Property LeftTree() As QDuHeaderTree
        Get
            Return oDoubleTree.LeftTree
        End Get
        Set(ByVal Value As QDuHeaderTree)
            oDoubleTree.LeftTree = Value
        End Set
    End Property

    Public Property RightTree() As QDuHeaderTree
        Get
            Return oDoubleTree.RightTree
        End Get
        Set(ByVal Value As QDuHeaderTree)
            oDoubleTree.RightTree = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter order matters: the field first, then the edit control, then InitButtons, which
    ''' reads the new Formula.Tokens and ends with UpdateReadonly.
    ''' </summary>
    Public Property Formula() As QDbFormula
        Get
            Return mFormula
        End Get
        Set(ByVal Value As QDbFormula)
            mFormula = Value
            oEditControl.Formula = mFormula

            InitButtons()
        End Set
    End Property

    Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return oEventDispatcher
        End Get
    End Property

    ''' <summary>
    ''' Only the field reference is reset, which also drops the Reloaded subscription; the edit
    ''' control and keys keep their current state.
    ''' </summary>
    Public Sub Clear()
        mFormula = Nothing
    End Sub
#End Region

#Region "Keyboard Util"
    ''' <summary>
    ''' Acts only when the key is not yet handled, a formula is bound and its access is at least
    ''' selection. Period and numpad decimal go to the dot key, comma goes to the comma key, and
    ''' Backspace and Delete go to DeleteToken.
    ''' </summary>
    Private Sub EditControlKeyDownHandler(ByVal sender As Object, ByVal e As KeyEventArgs) Handles oEditControl.KeyDown
        'IR845524: nicht in ReadOnly & löschen... 
        If Not e.Handled AndAlso Formula IsNot Nothing AndAlso Formula.AccessAchieved() >= QDeAccessRight.selection Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Decimal, System.Windows.Forms.Keys.OemPeriod
                    oKeyDot.Execute()
                    Exit Select
                Case System.Windows.Forms.Keys.Oemcomma
                    oKeyComma.Execute()
                    Exit Select
                Case System.Windows.Forms.Keys.Back
                    DeleteToken(System.Windows.Forms.Keys.Back)
                    Exit Select
                Case System.Windows.Forms.Keys.Delete
                    DeleteToken(System.Windows.Forms.Keys.Delete)
                    Exit Select
                Case Else
                    ' Digits and operators also arrive here, because they are handled later by the
                    ' KeyPress handler, so debug users see their key codes too.
                    If QDgDebug.IsDebugUser() Then
                        MsgBox(e.KeyCode.ToString())
                    End If
            End Select
        End If
        ' Set for every key, so the edit control's default KeyDown processing never runs. KeyPress
        ' still fires because SuppressKeyPress is not set, and that is how typed digits and
        ' operators reach the keys.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the ReadOnly flag set by UpdateReadonly instead of checking access again. Period and
    ''' comma are left to the KeyDown handler, and the power and "%" keys have no typed shortcut.
    ''' Handled is not set for mapped characters.
    ''' </summary>
    Private Sub EditControlKeyPressHandler(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles oEditControl.KeyPress
        If oEditControl.ReadOnly Then
            e.Handled = True
            Return
        End If
        If CStr(e.KeyChar) = "0" Then
            oKey0.Execute()
        ElseIf CStr(e.KeyChar) = "1" Then
            oKey1.Execute()
        ElseIf CStr(e.KeyChar) = "2" Then
            oKey2.Execute()
        ElseIf CStr(e.KeyChar) = "3" Then
            oKey3.Execute()
        ElseIf CStr(e.KeyChar) = "4" Then
            oKey4.Execute()
        ElseIf CStr(e.KeyChar) = "5" Then
            oKey5.Execute()
        ElseIf CStr(e.KeyChar) = "6" Then
            oKey6.Execute()
        ElseIf CStr(e.KeyChar) = "7" Then
            oKey7.Execute()
        ElseIf CStr(e.KeyChar) = "8" Then
            oKey8.Execute()
        ElseIf CStr(e.KeyChar) = "9" Then
            oKey9.Execute()
        ElseIf CStr(e.KeyChar) = "(" Then
            oKeyBracketLeft.Execute()
        ElseIf CStr(e.KeyChar) = ")" Then
            oKeyBracketRight.Execute()
        ElseIf CStr(e.KeyChar) = "+" Then
            oKeyAdd.Execute()
        ElseIf CStr(e.KeyChar) = "-" Then
            oKeySubtract.Execute()
        ElseIf CStr(e.KeyChar) = "*" Then
            oKeyMultiply.Execute()
        ElseIf CStr(e.KeyChar) = "/" Then
            oKeyDivide.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Backspace deletes every selected node, or the current token when nothing is selected. Delete
    ''' uses the selection only when more than one node is selected; a single selection falls
    ''' through to the current-token logic.
    ''' </summary>
    Private Sub DeleteToken(ByVal iKey As System.Windows.Forms.Keys)
        Dim viewNodePos As Integer = (-1)
        Dim viewToken As QDbViewToken = Nothing

        Select Case iKey
            Case Keys.Back
                ' mViewTokens is a shared field and is cleared on each call so that tokens from an
                ' earlier delete are not deleted again.
                mViewTokens.Clear()
                If oEditControl.SelectedViewNodes(False).Count > 0 Then
                    mViewTokens.AddRange(oEditControl.SelectedViewNodes(False), False)
                Else
                    If (Not (oEditControl.mViewToken Is Nothing)) Then
                        mViewTokens.Add(oEditControl.mViewToken, False)
                    End If
                End If
            Case Keys.Delete
                mViewTokens.Clear()
                If oEditControl.SelectedViewNodes(False).Count > 1 Then
                    mViewTokens.AddRange(oEditControl.SelectedViewNodes(False), False)
                Else
                    ' No deletion happens when the cursor is before the current token.
                    If (oEditControl.mViewToken IsNot Nothing) _
                        AndAlso (Formula.EditPosition <> QDeEditPosition.before) _
                        Then
                        If Formula.EditPosition = QDeEditPosition.on Then
                            'Add the current token
                            mViewTokens.Add(oEditControl.mViewToken, False)
                        Else
                            'Find the empty variable/reference token and add it to the list
                            viewNodePos = oEditControl.Root.TokenViews.IndexOf(oEditControl.mViewToken)
                            ' Example: the current token is at index 3. If index 4 holds an empty
                            ' token, index 5 is deleted, or nothing if index 5 does not exist. If
                            ' index 4 is not empty, index 4 itself is deleted.
                            If (viewNodePos <> (-1)) Then
                                If (viewNodePos + 1 < oEditControl.Root.TokenViews.Count) Then

                                    'Examine the next token in the Edit Control
                                    viewToken = DirectCast(oEditControl.Root.TokenViews(viewNodePos + 1), QDbViewToken)

                                    'Is this the empty token?
                                    'If yes, delete this token instead of the "on" (current) token
                                    If TypeOf viewToken.Token Is QDbFormulaTokenEmpty Then
                                        If viewNodePos + 2 < oEditControl.Root.TokenViews.Count Then
                                            viewToken = DirectCast(oEditControl.Root.TokenViews(viewNodePos + 2), QDbViewToken)
                                            mViewTokens.Add(viewToken, False)
                                        End If
                                    Else
                                        mViewTokens.Add(viewToken, False)
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
        End Select

        'Delete Formula Token, 
        'If there's something in mViewTokens
        If (mViewTokens.Count > 0) Then
            'Create Delete Token Command
            mCommandContext = New QDbCommandContext(QDeAreaType.FormulaEdit, mViewTokens)
            ' The command is fetched by name from this control's command manager. DirectCast
            ' throws an InvalidCastException if the result is not a QDbCommandDeleteToken.
            mCommandManager = QDgGlobal.CommandManager(Me)
            mCommandDeleteToken = DirectCast(mCommandManager.CommandGet("DeleteToken", mCommandContext), QDbCommandDeleteToken)

            '"Delete Formula Node"
            mCommandManager.DoExecuteCommand(mCommandDeleteToken)
        End If

    End Sub

    ''' <summary>
    ''' These fields are assigned only in DeleteToken and keep the last command objects it used.
    ''' </summary>
    Private mCommandManager As QDbCommandManager
    Private mCommandContext As QDbCommandContext
    Private mCommandDeleteToken As QDbCommandDeleteToken
    'QDcView - Used for holding objects for the command
    Private mViewTokens As New QDcView(QDgGlobal.DisplayClassAndMethod)

    ''' <summary>
    ''' The debug-only button deletes the current view token through the same command path as
    ''' DeleteToken, using locals that shadow the fields of the same names.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each oToken As QDbFormulaToken In Formula.Tokens
        Next

        'Tokens von EditControl entfernen.
        If oEditControl.mViewToken IsNot Nothing Then
            'IR 548786: Move code to the Edit Control
            Dim mCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)
            Dim mViewTokens As New QDcView(QDgGlobal.DisplayClassAndMethod)

            mViewTokens.Add(Me.oEditControl.mViewToken, False)

            Dim mCommandContext As New QDbCommandContext(QDeAreaType.FormulaEdit, mViewTokens)
            Dim mCommandDeleteToken As QDbCommandDeleteToken = DirectCast(mCommandManager.CommandGet("DeleteToken", mCommandContext), QDbCommandDeleteToken)
            mCommandManager.DoExecuteCommand(mCommandDeleteToken)
        End If
    End Sub
#End Region


End Class
