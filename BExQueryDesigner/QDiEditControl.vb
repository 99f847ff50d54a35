' Shows a formula as one line of editable text in a Syncfusion edit control and serves it to the
' query designer through the view-control interface. The formula's tokens become a tree of view
' tokens (Root). RedrawFormulaLine joins each view token's text into the line, records each
' token's StartPos, rebuilds the selected views from the formula's current and selected tokens,
' places the caret or a selection, and then runs ParseTokens to underline syntax errors. Arrow
' keys, clicks and mouse drags map caret offsets back to view tokens, update the formula's
' CurrentToken, EditPosition and SelectedTokens, raise ItemSelectionChanged and ask QDbViewManager
' for a redisplay. Drag-over and drop map the mouse position to a target token and hand the
' decision to ItemDragOver and ItemDragDrop handlers. The code indexes Root.TokenViews with
' positions taken from mFormula.Tokens, so both lists must keep the same order and length.
Imports System.IO
Imports System.Collections
Imports System.Text
Imports System.Reflection
Imports System.Windows.Forms
Imports dramevel.bi.et.BExCommon
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports Syncfusion.Windows.Forms.Edit.Interfaces
Imports Syncfusion.Windows.Forms.Edit.Enums
Imports Syncfusion.Windows.Forms.Edit.Implementation
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Windows.Forms.Edit.Utils

''' <summary>
''' This class represents the link between syncfusion edit control and query designer
''' </summary>
Partial Friend Class QDiEditControl
    Inherits Syncfusion.Windows.Forms.Edit.EditControl
    Implements QueryDesigner.IQDViewControl
    ''' <summary>
    ''' Formula being edited. Its CurrentToken, EditPosition and SelectedTokens are the editing
    ''' state that the key, mouse and redraw code read and write.
    ''' </summary>
    Private mFormula As QDbFormula

#Region "Members"

    'the tokenview for the token that includes the cursor currently
    Public mViewToken As QDbViewToken
    'the root token view as an entry point to walk down the token view tree
    Private mRoot As QDbViewToken = Nothing

    'collection of all selected view tokens
    Private mSelectedViews As New QDcView(QDgGlobal.DisplayClassAndMethod & "- SelectedViews")

    'working variables
    Private mDragDropEventArgs As QDaDragDropEventArgs

    ''' <summary>
    ''' Button captured on mouse down. A right click uses it to keep an existing multi-selection.
    ''' </summary>
    Private mMouseButton As MouseButtons = MouseButtons.None
    ''' <summary>
    ''' Point where the button went down. It is the fixed end of a drag selection.
    ''' </summary>
    Private mX_Down As Integer
    Private mY_Down As Integer
    ''' <summary>
    ''' Latest pointer position. OnMouseMove writes it on every move, so a left-button drag selects
    ''' from the down point to here.
    ''' </summary>
    Private mX_Up As Integer
    Private mY_Up As Integer
    'the offset where to insert the new formula part
    Private mOffset As Long

    ''' <summary>
    ''' Suffix added to this type's namespace to form the name of the embedded configuration
    ''' resource.
    ''' </summary>
    Const mConfigFileName As String = ".QDiEditControlConfig.xml"
    Private Const mConfigName As String = "Formula"
    Private Const mConfigDebugName As String = "FormulaDebug"

    ''' <summary>
    ''' Starts as Text. A change goes through the property, which triggers a redraw.
    ''' </summary>
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text

#End Region 'Members

#Region "Constructor"
    Public Sub New()
        WordWrap = True
        LoadConfiguration("default_language")

        Me.SetEncoding(Encoding.UTF8)
        Me.ShowOutliningCollapsers = False
        Me.ShowLineNumbers = False
        Me.ShowSelectionMargin = False
        Me.ShowHorizontalScroller = False
        Me.ShowHorizontalSplitters = False
        Me.ShowVerticalSplitters = False
        Me.SaveOnClose = False
    End Sub

    ''' <summary>
    ''' Loads the editor's syntax configuration from the assembly instead of a file on disk.
    ''' </summary>
    Private Sub LoadConfiguration(ByVal iConfigName As String)
        Dim lAssembly As Assembly
        Dim lStream As System.IO.Stream
        Dim lConfigurator As ConfigLanguage = Nothing
        lStream = Nothing
        lAssembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Builds the resource name as namespace plus suffix: a namespace "A.B" gives
        ' "A.B.QDiEditControlConfig.xml". If no such resource exists, the stream is Nothing.
        lStream = lAssembly.GetManifestResourceStream(Me.GetType.Namespace & mConfigFileName)
        ' Stops the control from loading its own configuration file, so only the embedded
        ' resource, when found, is opened.
        Me.LoadConfigFile = False

        If lStream IsNot Nothing Then
            Me.Configurator.Open(lStream)
            ' The stream is closed right after Open, so the configurator has to have read
            ' everything it needs by then.
            lStream.Close()
        End If

        ' Runs even when the resource was not found, so the named language is applied to whatever
        ' configuration the configurator already holds.
        Me.ApplyConfiguration(iConfigName)
    End Sub
#End Region 'Constructor

#Region "Public properties"
    ''' <summary>
    ''' Shadows the base property only to give the designer a default of True, matching the value
    ''' set in the constructor.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Shadows Property WordWrap() As Boolean
        Get
            Return MyBase.WordWrap
        End Get
        Set(ByVal Value As Boolean)
            MyBase.WordWrap = Value
        End Set
    End Property
    '''<summary>
    ''' Property Root gibt den Wurzelknoten des Sichtbaum zurueck
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Root() As QDbViewToken
        Get
            Return mRoot
        End Get
        Set(ByVal Value As QDbViewToken)
            ' An identity check means assigning the same root again causes no redraw.
            If Value IsNot mRoot Then
                mRoot = Value

                ' A Nothing root is stored but not drawn, so the current text stays on screen.
                If Not mRoot Is Nothing Then
                    ' Links the tree back to this control before the redraw builds the text from
                    ' it.
                    mRoot.EditControl = Me
                    Me.RedrawFormulaLine()
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Formula() As QDbFormula
        Get
            Return mFormula
        End Get
        Set(ByVal Value As QDbFormula)
            ' The view tree is built from the tokens for the FormulaEdit area and assigned through
            ' Root, so a new formula is drawn at once. Setting Nothing keeps the previous Root.
            mFormula = Value
            If mFormula IsNot Nothing Then
                Me.Root = CType(mFormula.Tokens.ToDisplay(QDeAreaType.FormulaEdit), QDbViewToken)
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(QDeTechnicalNamePresentation), "Text")> _
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal value As QDeTechnicalNamePresentation)
            ' Redraws only on an actual change. The redraw passes the value to every token before
            ' its text is read.
            If mTechnicalNamePresentation <> value Then
                mTechnicalNamePresentation = value
                RedrawFormulaLine()
            End If
        End Set
    End Property

    '''<summary>
    ''' Property DisplayContext gibt den Kontext der Sichtbaum einpasst zurueck
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DisplayContext() As QDbDisplayContext Implements IQDViewControl.DisplayContext
        Get
            ' Forwards to the root view token, so it needs Root to be set.
            Return Root.DisplayContext
        End Get
    End Property
#End Region 'Public Properties

#Region "ViewHost Interface"
    '''<summary>
    ''' Interfacemethode EnsureVisible
    ''' </summary>
    Public Function EnsureVisible(ByVal iViews As QDcView) As Boolean Implements IQDViewControl.EnsureVisible
    End Function

    ''' <summary>
    ''' Maps the interface's Focused member onto the control's own focus state.
    ''' </summary>
    Private Function IQDViewControl_Focused() As Boolean Implements IQDViewControl.Focused
        Return Me.Focused
    End Function

    Public Event ItemAfterEdit As IQDViewControl.ItemAfterEditEventHandler Implements IQDViewControl.ItemAfterEdit

    Public Event ItemBeforeEdit As IQDViewControl.ItemBeforeEditEventHandler Implements IQDViewControl.ItemBeforeEdit

    Public Event ItemDoubleClick As IQDViewControl.ItemDoubleClickEventHandler Implements IQDViewControl.ItemDoubleClick
    Public Event ItemDrag As IQDViewControl.ItemDragEventHandler Implements IQDViewControl.ItemDrag
    Public Event ItemDragDrop As IQDViewControl.ItemDragDropEventHandler Implements IQDViewControl.ItemDragDrop
    ''' <summary>
    ''' Raises ItemDragDrop with this control as sender. Derived classes can override it to act
    ''' before or instead of the event.
    ''' </summary>
    Protected Overridable Sub OnItemDragDrop(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragDrop(Me, iE)
    End Sub


    Public Event ItemDragOver As IQDViewControl.ItemDragOverEventHandler Implements IQDViewControl.ItemDragOver
    ''' <summary>
    ''' Raises ItemDragOver. The handler's DragDropEffect on the args decides the effect shown to
    ''' the user.
    ''' </summary>
    Protected Overridable Sub OnItemDragOver(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragOver(Me, iE)
    End Sub

    Public Event ItemSelectionChanged As IQDViewControl.ItemSelectionChangedEventHandler Implements IQDViewControl.ItemSelectionChanged
    ''' <summary>
    ''' Raised after every change of current token or selection made by keyboard or mouse.
    ''' </summary>
    Protected Overridable Sub OnItemSelectionChanged()
        RaiseEvent ItemSelectionChanged(Me, EventArgs.Empty)
    End Sub
    Public Event ItemTextChanged As IQDViewControl.ItemTextChangedEventHandler Implements IQDViewControl.ItemTextChanged
    Public Event ItemTextValidate As IQDViewControl.ItemTextValidateEventHandler Implements IQDViewControl.ItemTextValidate

    ''' <summary>
    ''' Exposes Root as IQDView for the interface, because the public Root property is typed as
    ''' QDbViewToken.
    ''' </summary>
    Private ReadOnly Property Root2() As IQDView Implements IQDViewControl.Root
        Get
            Return Root
        End Get
    End Property
    ''' <summary>
    ''' Interface method that returns the currently selected nodes
    ''' </summary>
    Public Function SelectedViewNodes(ByVal iIsDragDrop As Boolean) As QDcView Implements IQDViewControl.SelectedViewNodes
        ' Returns the same collection instance that the control keeps clearing and refilling. The
        ' drag-drop flag does not change the result.
        Return mSelectedViews
    End Function

    Public Property SelectedViews() As ArrayList Implements IQDViewControl.SelectedViews
        Get
            Return Nothing
        End Get
        Set(ByVal Value As ArrayList)
        End Set
    End Property

#End Region 'Interface Methods

#Region "access to mouse and keyboard"
#Region "Keyboard Processing"
    ''' <summary>
    ''' Handles arrow navigation over formula tokens instead of letting the editor move its caret by
    ''' character. Left and Right pick the next token and edit position from the current
    ''' EditPosition and the token type. With Shift they grow or shrink a selection, counted by
    ''' mShiftCounter. Without Shift the selection becomes the single new token.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim lToken As QDbFormulaToken = Nothing
        Dim lEmptyToken As QDbFormulaTokenEmpty = Nothing
        Dim lIndex As Integer = 0
        Dim lView As IQDView = Nothing
        Dim lViewWasSelected As IQDView = Nothing
        ' Keys are marked handled by default. Only decimal separators, Backspace and Delete are
        ' reset to unhandled before the event is passed to the base class at the end.
        e.Handled = True
        Me.SuspendLayout()
        ' The control stays disabled while the token state changes and is re-enabled just before
        ' the base call.
        Me.Enabled = False

        If (e.KeyCode = Keys.Decimal OrElse e.KeyCode = Keys.Oemcomma OrElse e.KeyCode = Keys.OemPeriod) Then
            e.Handled = False 'Darstellen des Eingabewertes
        ElseIf e.KeyCode = Keys.Back Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.Delete Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.ShiftKey Then
            ' Pressing Shift by itself resets the counter, so the next Shift+arrow starts a new
            ' selection run and records its direction.
            mShiftCounter = 0
            e.Handled = True
        ElseIf e.KeyCode = Keys.Left Then
            ' Left does anything only when the current token is not the first one.
            lIndex = mFormula.Tokens.IndexOf(mFormula.CurrentToken)
            If lIndex > 0 Then
                'determine next token for navigation
                Select Case mFormula.EditPosition
                    ' Caret on a token: move to the previous token. Shift keeps it marked as on.
                    ' Otherwise the caret goes after it. Example: tokens [A,+,B], B on, Left gives
                    ' '+' after.
                    Case QDeEditPosition.on
                        lToken = mFormula.Tokens(lIndex - 1)
                        If e.Shift Then
                            'stay at the same token
                            mFormula.EditPosition = QDeEditPosition.on
                        Else
                            'go before the previous one
                            mFormula.EditPosition = QDeEditPosition.after
                        End If
                    Case QDeEditPosition.after
                        ' Caret after a token: an empty token that belongs to a parent is replaced
                        ' by that parent, and the index moves back one so the later previous-token
                        ' lookups start from the parent.
                        lToken = mFormula.CurrentToken
                        If TypeOf lToken Is QDbFormulaTokenEmpty Then
                            lEmptyToken = CType(lToken, QDbFormulaTokenEmpty)
                            If lEmptyToken.ParentToken IsNot Nothing Then
                                lToken = lEmptyToken.ParentToken
                                lIndex = lIndex - 1
                            End If
                        End If

                        ' After a function, or after an operand that is not a value, Left first
                        ' marks that same token as on instead of leaving it.
                        If lToken.TokenType = QDeTokenType.FUNCTION Then
                            mFormula.EditPosition = QDeEditPosition.on
                        ElseIf lToken.TokenType = QDeTokenType.OPERAND Then
                            If TypeOf lToken.ModelObject Is QDbValue Then
                                ' A value operand is marked on when Shift is held or it is the
                                ' first token. Otherwise the caret moves to after the previous
                                ' token.
                                If e.Shift OrElse lIndex = 0 Then
                                    'stay at the same token
                                    mFormula.EditPosition = QDeEditPosition.on
                                Else
                                    'go before the previous one
                                    lToken = mFormula.Tokens(lIndex - 1)
                                    mFormula.EditPosition = QDeEditPosition.after
                                End If
                            Else
                                mFormula.EditPosition = QDeEditPosition.on
                            End If
                        ElseIf e.Shift Then
                            mFormula.EditPosition = QDeEditPosition.on
                        Else
                            'go before the previous one
                            lToken = mFormula.Tokens(lIndex - 1)
                            mFormula.EditPosition = QDeEditPosition.after
                        End If
                End Select
                ' The view is found at the token's index in mFormula.Tokens, which needs
                ' TokenViews to be in the same order.
                lView = mRoot.TokenViews(mFormula.Tokens.IndexOf(lToken))
                If e.Shift Then
                    'generate new selection
                    If mShiftCounter = 0 Then
                        mFirstShiftKey = Keys.Left
                        If mFormula.EditPosition = QDeEditPosition.on Then
                            If Not mFormula.SelectedTokens.Contains(mFormula.CurrentToken) Then
                                If Not TypeOf mFormula.CurrentToken Is QDbFormulaTokenEmpty Then
                                    mFormula.SelectedTokens.Add(mFormula.CurrentToken)
                                End If
                            End If
                        Else
                            mFormula.SelectedTokens.Clear()
                        End If
                    End If
                    'modify selection
                    Select Case mFirstShiftKey
                        ' The run started with Left, so each Shift+Left extends it by adding the
                        ' target's view and token (empty tokens get a view only) and raises the
                        ' counter.
                        Case Keys.Left
                            mShiftCounter += 1
                            If Not mSelectedViews.Contains(lView) Then
                                mSelectedViews.Add(lView, False)
                            End If
                            If Not mFormula.SelectedTokens.Contains(lToken) Then
                                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                                    mFormula.SelectedTokens.Add(lToken)
                                End If
                            End If
                        Case Keys.Right
                            ' The run started with Right, so Shift+Left shrinks it. The current
                            ' token's view and token are removed and the previous token becomes
                            ' current. Example: Shift+Right twice selects two tokens with counter
                            ' 2, then Shift+Left removes the last one and the counter is 1.
                            mShiftCounter -= 1
                            lViewWasSelected = mRoot.TokenViews(mFormula.Tokens.IndexOf(mFormula.CurrentToken))
                            If mSelectedViews.Contains(lViewWasSelected) Then
                                mSelectedViews.Remove(lViewWasSelected)
                            End If
                            If mFormula.SelectedTokens.Contains(mFormula.CurrentToken) Then
                                mFormula.SelectedTokens.Remove(mFormula.CurrentToken)
                            End If
                            ' The index check keeps the lookup inside the token list. When it
                            ' fails, lToken keeps the value chosen above.
                            If lIndex - 1 >= 0 AndAlso mFormula.Tokens.Count > lIndex - 1 Then
                                lToken = mFormula.Tokens(lIndex - 1)
                            End If
                        Case Keys.Up
                        Case Else
                    End Select
                Else
                    'simple left arrow
                    mSelectedViews.Clear()
                    ' A plain Left replaces the selection with the single target. An empty token
                    ' gets a selected view but no selected token.
                    mFormula.SelectedTokens.Clear()
                    If Not mSelectedViews.Contains(lView) Then
                        mSelectedViews.Add(lView, False)
                    End If
                    If Not mFormula.SelectedTokens.Contains(lToken) AndAlso Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                        mFormula.SelectedTokens.Add(lToken)
                    End If
                End If
                ' The current token is set after the selection so that the redisplay below draws
                ' both consistently.
                mFormula.CurrentToken = lToken

                For Each lToken In mFormula.SelectedTokens
                Next
                ' Listeners are told first. The repaint is then requested from QDbViewManager
                ' rather than by calling RedrawFormulaLine here.
                OnItemSelectionChanged()
                Me.SuspendLayout()
                QDbViewManager.Redisplay(False)
                Me.ResumeLayout()
            End If

            ' Left stays handled even at the first token, where nothing changed.
            e.Handled = True
        ElseIf e.KeyCode = Keys.Right Then
            lIndex = mFormula.Tokens.IndexOf(mFormula.CurrentToken)
            ' Right does anything only when a token follows the current one.
            If lIndex + 1 < mFormula.Tokens.Count Then
                'determine next token for navigation
                Select Case mFormula.EditPosition
                    ' Caret on a token: Shift marks the next token as on. A plain Right moves to
                    ' the current token's empty token, if it has one, and puts the caret after it.
                    Case QDeEditPosition.on
                        lToken = mFormula.CurrentToken
                        If e.Shift Then
                            mFormula.EditPosition = QDeEditPosition.on
                            lToken = mFormula.Tokens(lIndex + 1)
                        Else
                            If lToken.EmptyToken IsNot Nothing Then
                                lToken = mFormula.CurrentToken.EmptyToken()
                            End If
                            mFormula.EditPosition = QDeEditPosition.after
                        End If
                    ' Caret after a token: look at the next token. Shift marks it on. Functions
                    ' and non-value operands become on. A value operand, or another token with an
                    ' empty token, moves to that empty token with the caret after it. Any other
                    ' token keeps the old EditPosition.
                    Case QDeEditPosition.after
                        lToken = mFormula.Tokens(lIndex + 1)
                        If e.Shift Then
                            mFormula.EditPosition = QDeEditPosition.on
                        Else
                            If lToken.TokenType = QDeTokenType.FUNCTION Then
                                mFormula.EditPosition = QDeEditPosition.on
                            ElseIf lToken.TokenType = QDeTokenType.OPERAND Then
                                If Not TypeOf lToken.ModelObject Is QDbValue Then
                                    mFormula.EditPosition = QDeEditPosition.on
                                Else
                                    If Not TypeOf lToken Is QDbFormulaTokenEmpty AndAlso lToken.EmptyToken IsNot Nothing Then
                                        lToken = lToken.EmptyToken()
                                    End If
                                    mFormula.EditPosition = QDeEditPosition.after
                                End If
                            ElseIf Not TypeOf lToken Is QDbFormulaTokenEmpty AndAlso lToken.EmptyToken IsNot Nothing Then
                                lToken = lToken.EmptyToken()
                                mFormula.EditPosition = QDeEditPosition.after
                            End If
                        End If
                End Select

                lView = mRoot.TokenViews(mFormula.Tokens.IndexOf(lToken))
                If e.Shift Then
                    ' Mirror of the Left case: a counter of 0 records Right as the direction and
                    ' seeds or clears the selection in the same way.
                    If mShiftCounter = 0 Then
                        mFirstShiftKey = Keys.Right
                        If mFormula.EditPosition = QDeEditPosition.on Then
                            If Not mFormula.SelectedTokens.Contains(mFormula.CurrentToken) Then
                                If Not TypeOf mFormula.CurrentToken Is QDbFormulaTokenEmpty Then
                                    mFormula.SelectedTokens.Add(mFormula.CurrentToken)
                                End If
                            End If
                        Else
                            mFormula.SelectedTokens.Clear()
                        End If
                    End If
                    Select Case mFirstShiftKey
                        ' The run started with Right, so each Shift+Right adds the target's view
                        ' and non-empty token and raises the counter.
                        Case Keys.Right
                            mShiftCounter += 1
                            If Not mSelectedViews.Contains(lView) Then
                                mSelectedViews.Add(lView, False)
                            End If

                            If Not mFormula.SelectedTokens.Contains(lToken) Then
                                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                                    mFormula.SelectedTokens.Add(lToken)
                                End If
                            End If
                        Case Keys.Left
                            ' The run started with Left, so Shift+Right removes the current token
                            ' from the selection and makes the next token current, undoing one
                            ' earlier Shift+Left.
                            mShiftCounter -= 1
                            lViewWasSelected = mRoot.TokenViews(mFormula.Tokens.IndexOf(mFormula.CurrentToken))
                            If mSelectedViews.Contains(lViewWasSelected) Then
                                mSelectedViews.Remove(lViewWasSelected)
                            End If
                            If mFormula.SelectedTokens.Contains(mFormula.CurrentToken) Then
                                mFormula.SelectedTokens.Remove(mFormula.CurrentToken)
                            End If
                            If mFormula.Tokens.Count > lIndex + 1 Then
                                lToken = mFormula.Tokens(lIndex + 1)
                            End If
                        Case Keys.Up
                        Case Else
                    End Select
                Else
                    ' A plain Right replaces the selection with the target token alone.
                    mSelectedViews.Clear()
                    mFormula.SelectedTokens.Clear()
                    If Not mSelectedViews.Contains(lView) Then
                        mSelectedViews.Add(lView, False)
                    End If
                    If Not mFormula.SelectedTokens.Contains(lToken) AndAlso Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                        mFormula.SelectedTokens.Add(lToken)
                    End If
                End If
                mFormula.CurrentToken = lToken
                For Each lToken In mFormula.SelectedTokens
                Next
                OnItemSelectionChanged()
                Me.SuspendLayout()
                QDbViewManager.Redisplay(False)
                Me.ResumeLayout()
            End If

            e.Handled = True
        End If
        Me.Enabled = True
        Me.ResumeLayout()
        ' The base class sees the key only after the token state and display have been updated,
        ' and only acts on keys left unhandled above.
        MyBase.OnKeyDown(e)
    End Sub

#End Region 'Keyboard Processing

#Region "Mouse Processing"
    ''' <summary>
    ''' Runs the base handling first, then records where and with which button the click happened
    ''' for _OnMouseDown and for later drag selection.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        mX_Down = e.X
        mY_Down = e.Y
        mMouseButton = e.Button

        _OnMouseDown()
    End Sub

    ''' <summary>
    ''' Maps a click to a token and makes it current. The editor's own text selection is stopped
    ''' because the selection shown always comes from the token model.
    ''' </summary>
    Private Sub _OnMouseDown()
        Me.Enabled = False
        Me.StopSelection()

        Dim lViewToken As QDbViewToken = Nothing
        Dim lOffset As Long = 0
        Dim lToken As QDbFormulaToken = Nothing
        Dim lIndex As Integer = 0

        ' With no tokens there is nothing to hit, so the current token is cleared and the control
        ' re-enabled.
        If Root.TokenViews.Count = 0 Then
            mFormula.CurrentToken = Nothing
            Me.Enabled = True
            Exit Sub
        End If

        ' GetOffset returns -2 left of the text and -1 past its end. GetViewTokenFromOffset turns
        ' these into the first and last token.
        lOffset = GetOffset(New Point(mX_Down, mY_Down))
        lViewToken = GetViewTokenFromOffset(lOffset)

        If lViewToken Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "no token found from offset", "")
            Me.Enabled = True
            Exit Sub
        End If

        ' A right click inside a selection of two or more views keeps that selection and only
        ' moves the current token to the clicked one, marked as on.
        If mMouseButton = MouseButtons.Right AndAlso mSelectedViews.Count > 1 AndAlso mSelectedViews.Contains(lViewToken) Then
            mFormula.CurrentToken = lViewToken.Token()
            mFormula.EditPosition = QDeEditPosition.on
        Else
            ' Clicking an empty token puts the caret after it. Every other branch of this chain
            ' marks the clicked token as on.
            If TypeOf lViewToken.Token Is QDbFormulaTokenEmpty Then
                mFormula.EditPosition = QDeEditPosition.after
            ElseIf TypeOf lViewToken.Token Is QDbFormulaTokenBracketOpen Then
                mFormula.EditPosition = QDeEditPosition.on
            ElseIf TypeOf lViewToken.Token Is QDbFormulaTokenBracketClose Then
                mFormula.EditPosition = QDeEditPosition.on
            ElseIf TypeOf lViewToken.Token Is QDbFormulaTokenComma Then
                mFormula.EditPosition = QDeEditPosition.on
            ElseIf TypeOf lViewToken.ModelObject Is QDbValue Then
                mFormula.EditPosition = QDeEditPosition.on
            ElseIf TypeOf lViewToken.Token Is QDbFormulaTokenDecimalSeparator Then
                mFormula.EditPosition = QDeEditPosition.on
            ElseIf TypeOf lViewToken.ModelObject Is QDbFormulaOperator Then
                mFormula.EditPosition = QDeEditPosition.on
            Else
                mFormula.EditPosition = QDeEditPosition.on
            End If

            ' The selected formula tokens are cleared, not refilled. The redraw adds the current
            ' token's view to the selection through CurrentToken.
            mSelectedViews.Clear()
            mSelectedViews.Add(lViewToken, False)
            mFormula.SelectedTokens.Clear()
            mFormula.CurrentToken = lViewToken.Token()
        End If
        OnItemSelectionChanged()
        Me.Enabled = True
        Me.SuspendLayout()
        QDbViewManager.Redisplay(False)
        Me.ResumeLayout()
    End Sub

    Protected Overrides Sub OnCursorChanged(ByVal e As System.EventArgs)
        MyBase.OnCursorChanged(e)
    End Sub
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Direction (Left or Right) of the arrow key that began the current Shift run. Keyboard
    ''' shrinking and growing depend on it.
    ''' </summary>
    Private mFirstShiftKey As Keys = Keys.None
    ''' <summary>
    ''' Net number of Shift+arrow steps in the current run. It is 0 when no run is active.
    ''' </summary>
    Private mShiftCounter As Integer = 0
    ''' <summary>
    ''' Stores the latest pointer position on every move, but selects tokens only while the left
    ''' button is held.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        mX_Up = e.X
        mY_Up = e.Y

        If e.Button = MouseButtons.Left Then
            _OnMouseMove()
        End If
    End Sub

    ''' <summary>
    ''' Selects every non-empty token between the mouse-down point and the current pointer position,
    ''' in whichever direction the drag goes.
    ''' </summary>
    Private Sub _OnMouseMove()
        Try
            StopSelection()

            Dim lSelection As New QDcView(QDgGlobal.DisplayClassAndMethod)
            Dim lViewTokenStart As QDbViewToken = Nothing
            Dim lViewTokenEnd As QDbViewToken = Nothing

            Dim lIntIndexStart As Long = 0
            Dim lIntIndexEnd As Long = 0
            Dim lIntIndexTemp As Long = 0

            Dim lToken As QDbFormulaToken = Nothing
            Dim lIndex As Integer = 0

            If Root.TokenViews.Count = 0 Then
                mFormula.CurrentToken = Nothing
                Exit Sub
            End If

            lIntIndexStart = GetOffset(New Point(mX_Down, mY_Down))
            lIntIndexEnd = GetOffset(New Point(mX_Up, mY_Up))

            'changes also in lIntIndexStart and lIntIndexEnd if direction is already backwards
            If (lIntIndexEnd < lIntIndexStart AndAlso lIntIndexEnd <> -1) OrElse lIntIndexStart = -1 Then
                lIntIndexTemp = lIntIndexStart
                'toggle start und end index
                lIntIndexStart = lIntIndexEnd
                lIntIndexEnd = lIntIndexTemp
            End If

            lViewTokenStart = GetViewTokenFromOffset(lIntIndexStart)
            lViewTokenEnd = GetViewTokenFromOffset(lIntIndexEnd)

            If lViewTokenStart Is Nothing OrElse lViewTokenEnd Is Nothing Then
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "no token found from offset", "")
                Exit Sub
            End If
            ' Views of empty tokens are left out of the dragged range.
            lSelection.AddRange(GetViewTokens(lViewTokenStart, lViewTokenEnd, False), False)

            ' The selection is replaced only when the range covers more than one view and its view
            ' count differs from the current one. A range with the same count is treated as
            ' unchanged, which saves a redisplay on most mouse moves.
            If Not lSelection.Count = mSelectedViews.Count AndAlso lViewTokenStart IsNot lViewTokenEnd Then
                mSelectedViews.Clear()
                mSelectedViews.AddRange(lSelection, False)
                mFormula.SelectedTokens.Clear()
                mFormula.SelectedTokens.AddRange(GetTokens(lViewTokenStart, lViewTokenEnd), False)
                ' The token under the far end of the drag becomes current and is marked as on.
                mFormula.CurrentToken = lViewTokenEnd.Token
                mFormula.EditPosition = QDeEditPosition.on
                OnItemSelectionChanged()
                Me.SuspendLayout()
                QDbViewManager.Redisplay(False)
                Me.ResumeLayout()
            End If
        Catch lEx As Exception
        Finally
        End Try

    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        MyBase.OnDoubleClick(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
    End Sub
#End Region
#End Region 'access to mouse and keyboard

#Region "Private working methods"
    'Determine all tokens that lie between mStartToken and mCurrentToken

    Private Function GetViewTokens(ByVal lStartViewToken As QDbViewToken, ByVal lEndViewToken As QDbViewToken, ByVal iWithEpmptyTokens As Boolean) As QDcView
        ' Collects views by index from start to end inclusive. A start later than the end gives an
        ' empty result. Views whose model object is an empty token are included only when the flag
        ' is set.
        Dim lIndexEnd As Integer
        Dim lIndex As Integer

        Dim lSelection As New QDcView(QDgGlobal.DisplayClassAndMethod)
        Dim lView As IQDView = Nothing

        lIndex = mRoot.TokenViews.IndexOf(lStartViewToken)
        lIndexEnd = mRoot.TokenViews.IndexOf(lEndViewToken)

        While lIndex <= lIndexEnd
            lView = mRoot.TokenViews(lIndex)

            If TypeOf lView.ModelObject Is QDbFormulaTokenEmpty Then
                If iWithEpmptyTokens Then
                    lSelection.Add(lView, False)
                End If
            Else
                lSelection.Add(lView, False)
            End If
            lIndex += 1
        End While

        Return lSelection
    End Function

    ''' <summary>
    ''' Same inclusive walk as GetViewTokens, but it returns the formula tokens of the views and
    ''' never includes empty ones. Its order follows TokenViews, which becomes the order of
    ''' SelectedTokens.
    ''' </summary>
    Private Function GetTokens(ByVal lStartViewToken As QDbViewToken, ByVal lEndViewToken As QDbViewToken) As QDcFormulaToken
        Dim lSelection As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim lIndexEnd As Integer
        Dim lIndex As Integer
        Dim lViewToken As QDbViewToken = Nothing

        lIndex = mRoot.TokenViews.IndexOf(lStartViewToken)
        lIndexEnd = mRoot.TokenViews.IndexOf(lEndViewToken)

        While lIndex <= lIndexEnd
            lViewToken = CType(mRoot.TokenViews(lIndex), QDbViewToken)
            If Not TypeOf lViewToken.ModelObject Is QDbFormulaTokenEmpty Then
                lSelection.Add(lViewToken.Token)
            End If
            lIndex += 1
        End While

        Return lSelection
    End Function
#Region "Offset processing"
    ''' <summary>
    ''' Converts a client point to a character offset on the formula line. It returns -2 when the
    ''' virtual column is 0, meaning before the text. It returns -1 when the point lies past the
    ''' last character, either because the virtual and physical points differ or the column equals
    ''' the text length. Example: column 4 in a 10-character text gives 4, and column 10 gives -1.
    ''' An exception falls through to the function's default result, 0.
    ''' </summary>
    Private Function GetOffset(ByVal iPoint As Point) As Long
        Try
            Dim lPhysicalPoint As Point
            Dim lVirtualPoint As Point
            Dim lOffset As Long
            lVirtualPoint = Me.PointToVirtualPosition(iPoint)

            If lVirtualPoint.X = 0 Then
                lOffset = -2
            Else
                lPhysicalPoint = Me.PointToPhysicalPosition(iPoint)
                'compute start offset
                If lVirtualPoint.Equals(lPhysicalPoint) Then
                    'iPoint is at the start of the character
                    'get offset from virtual point
                    lOffset = lVirtualPoint.X
                    If lOffset = Text.Length Then
                        lOffset = -1
                    End If
                Else
                    'iPoint is at the end of the character
                    lOffset = -1
                End If
            End If

            Return lOffset
        Catch lEx As Exception
        End Try
    End Function

    ''' <summary>
    ''' Resolves an offset from GetOffset: -2 gives the first view token and -1 the last. Any other
    ''' offset gives the first view whose token's HitTest accepts it.
    ''' </summary>
    Private Function GetViewTokenFromOffset(ByVal iOffset As Long) As QDbViewToken
        Dim lViewToken As QDbViewToken = Nothing

        If iOffset = -2 Then
            lViewToken = CType(mRoot.TokenViews(0), QDbViewToken)
        ElseIf iOffset = -1 Then
            'last token
            lViewToken = CType(mRoot.TokenViews(mRoot.TokenViews.Count - 1), QDbViewToken)
        Else
            'selected token
            For Each lViewToken In mRoot.TokenViews
                If lViewToken.Token.HitTest(iOffset) Then
                    Exit For
                End If
            Next
        End If

        ' When nothing was found and views exist, the last view is used, so callers get Nothing
        ' only for an empty view list.
        If lViewToken Is Nothing AndAlso mRoot.TokenViews.Count > 0 Then
            lViewToken = CType(mRoot.TokenViews(mRoot.TokenViews.Count - 1), QDbViewToken)
        End If

        Return lViewToken
    End Function

    ''' <summary>
    ''' Variant used by drag-over. A virtual column of 0 or less gives -1 (outside the text). A
    ''' matching physical column gives that column. Otherwise the text length is returned, which
    ''' GetViewTokenFromOffset resolves through HitTest or its last-token fallback.
    ''' </summary>
    Private Function OffsetFromMousePosition(ByVal iMousePoint As Point) As Long
        Dim lPoint2 As Point
        Dim lMousePoint As Point
        lMousePoint = Me.PointToVirtualPosition(iMousePoint)
        If lMousePoint.X > 0 Then
            lPoint2 = Me.PointToPhysicalPosition(iMousePoint)

            If lPoint2.X = lMousePoint.X Then
                Return lMousePoint.X
            End If
            Return Me.Text.Length
        End If
        Return -1
    End Function

#End Region 'Offset processing

#Region "Display Processing"
    ''' <summary>
    ''' Redraws only when IsRedrawAllowed has been set. That field starts as False, so outside
    ''' callers must enable it before this has any effect.
    ''' </summary>
    Public Sub RefreshControl()
        If IsRedrawAllowed Then
            RedrawFormulaLine()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole formula line from the view tokens. It sets each token's presentation and
    ''' StartPos, adds cut markers, rebuilds the selected views from the model, replaces the text,
    ''' places the caret or selection from EditPosition, and then parses for errors.
    ''' </summary>
    Private Sub RedrawFormulaLine()
        Dim lCurrentCursorPosition As Integer
        Dim lViewToken As QDbViewToken = Nothing
        Dim lOffset As Integer
        Dim lInsertPosition As Boolean = False
        Dim lTextLine As String = ""
        ' Without a root and its view list the method changes nothing.
        If mRoot IsNot Nothing AndAlso mRoot.TokenViews IsNot Nothing Then
            Me.Enabled = False

            ' The selection and the cut sets are emptied here because the loop refills them from
            ' the model and the clipboard state.
            mSelectedViews.Clear()

            Dim lCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)

            Dim lLineFeed As String = ""
            Dim lIndent As Integer = 0
            Dim lSpacer As Integer = 0

            mCutViews.Clear()
            mCutTokens.Clear()

            For Each lViewToken In mRoot.TokenViews
                Dim lToken As QDbFormulaToken = lViewToken.Token
                ' The presentation mode is pushed into each token before its Text is read, so the
                ' text and the positions derived from it match the mode.
                lToken.TechnicalNamePresentation = TechnicalNamePresentation

                ' StartPos is the line length before this token and before any cut marker added
                ' for it. Example: "A" then "+" gives StartPos 0 and 1. This is why later caret
                ' and underline code adds the marker length for cut tokens.
                lToken.StartPos = lTextLine.Length

                lLineFeed = ""

                If lCommandManager IsNot Nothing Then
                    ' While the clipboard holds a cut, the first non-empty cut token of a run gets
                    ' a marker before it (lSpacer becomes 1). The first non-cut token after the
                    ' run gets one before it to close the run (lSpacer back to 0).
                    If lCommandManager.Clipboard IsNot Nothing AndAlso _
                        lCommandManager.Clipboard.IsCut Then
                        If lViewToken.IsInClipboard Then
                            If Not mCutViews.Contains(lViewToken) Then
                                mCutViews.Add(lViewToken, False)
                            End If

                            If Not mCutTokens.Contains(lToken) Then
                                mCutTokens.Add(lToken)
                            End If

                            If Not (TypeOf lToken Is QDbFormulaTokenEmpty) AndAlso lSpacer = 0 Then
                                lLineFeed = mCutSymbol
                                lSpacer += 1
                            End If
                        ElseIf mCutViews.Count > 0 AndAlso lSpacer > 0 Then
                            lLineFeed = mCutSymbol
                            lSpacer = 0
                        End If
                    End If
                End If

                lTextLine = lTextLine + lLineFeed
                lTextLine = lTextLine + lViewToken.Text

                ' A cut run that reaches the last token is closed with a marker after it.
                If lViewToken Is mRoot.TokenViews(mRoot.TokenViews.Count - 1) Then
                    If mCutViews.Contains(lViewToken) Then
                        lTextLine = lTextLine + mCutSymbol
                    End If
                End If


                ' The current token's view becomes mViewToken and is added first. The views of
                ' selected tokens follow in token order. MarkToken later reads the first and last
                ' entries as the range.
                If lToken Is mFormula.CurrentToken Then
                    mViewToken = lViewToken
                    mSelectedViews.Add(mViewToken, False)
                End If

                If mFormula.SelectedTokens.Contains(lToken) Then
                    If Not mSelectedViews.Contains(lViewToken) Then
                        mSelectedViews.Add(lViewToken, False)
                    End If
                End If
            Next
            ' The hosting form is treated as QDfEditBase and its IsVisibleChangeable flag is
            ' turned off only while the text is replaced.
            Dim lForm As Form = Me.FindForm
            Dim lEditBase As QDfEditBase = Nothing
            If lForm IsNot Nothing Then
                lEditBase = CType(lForm, QDfEditBase)
                lEditBase.IsVisibleChangeable = False
            End If
            Me.Text = lTextLine
            If lEditBase IsNot Nothing Then
                lEditBase.IsVisibleChangeable = True
            End If


            ' Before places the caret at the token start and after places it at EndPos + 1, both
            ' shifted by the marker length for a cut token. Example: EndPos 4 puts the caret at
            ' column 5. On selects the selected-views range instead.
            If mFormula.CurrentToken IsNot Nothing Then
                If mCutTokens.Contains(mFormula.CurrentToken) Then
                    lOffset = mCutSymbol.Length
                End If
                Select Case mFormula.EditPosition
                    Case QDeEditPosition.before
                        lCurrentCursorPosition = mFormula.CurrentToken.StartPos + lOffset
                        lInsertPosition = True
                    Case QDeEditPosition.on
                        MarkToken(QDeEditPosition.on)
                    Case QDeEditPosition.after
                        lCurrentCursorPosition = mFormula.CurrentToken.EndPos + 1 + lOffset
                        lInsertPosition = True
                End Select
            End If
            If lInsertPosition Then
                ' Position 0 maps to column 1 of the line. Positions beyond the text length leave
                ' the caret where it is.
                If lCurrentCursorPosition = 0 Then
                    'no tex in formula
                    Me.CurrentPosition = New Point(1, 1)
                ElseIf lCurrentCursorPosition > 0 AndAlso lCurrentCursorPosition <= Me.Text.Length Then
                    Me.CurrentPosition = New Point(lCurrentCursorPosition, 1)
                End If
            End If

            ' Parsing and error underlining run only when the formula has more than one token.
            If mFormula.Tokens.Count > 1 Then
                ParseTokens()
            End If
            Me.Enabled = True
            Me.Refresh()
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Marks a single view token by using it as both ends of the range.
    ''' </summary>
    Private Sub MarkToken(ByVal iViewToken As QDbViewToken, ByVal iEditPosition As QDeEditPosition)
        MarkToken(iViewToken, iViewToken, iEditPosition)
    End Sub

    Private Sub MarkToken(ByVal iStartViewToken As QDbViewToken, ByVal iEndViewToken As QDbViewToken, ByVal iEditPosition As QDeEditPosition)
        Dim lStartCoordPoint As CoordinatePoint = Nothing
        Dim lEndCoordPoint As CoordinatePoint = Nothing
        Dim lCursorPos As Integer = 0
        Dim lOffsetStart As Integer = 0
        Dim lOffsetEnd As Integer = 0

        StopSelection()

        If mCutViews.Contains(iStartViewToken) Then
            lOffsetStart = mCutSymbol.Length
        End If
        If mCutViews.Contains(iEndViewToken) Then
            lOffsetEnd = mCutSymbol.Length
        End If

        Select Case iEditPosition
            Case QDeEditPosition.before
                lCursorPos = iStartViewToken.Token.StartPos + lOffsetStart
            Case QDeEditPosition.on
                lCursorPos = iEndViewToken.Token.EndPos + 1 + lOffsetEnd
            Case QDeEditPosition.after
                lCursorPos = iEndViewToken.Token.EndPos + 1 + lOffsetEnd
        End Select

        ' The caret column is clamped to the text length.
        If lCursorPos <= Me.Text.Length Then
            Me.CurrentPosition = New Point(lCursorPos, 1)
        Else
            Me.CurrentPosition = New Point(Me.Text.Length, 1)
        End If
        Try
            ' A failure in SetSelection is caught, so the caret placed above stays in effect.
            Me.SetSelection(iStartViewToken.Token.StartPos + lOffsetStart + 1, 1, iEndViewToken.Token.EndPos + 1 + lOffsetEnd, 1)
        Catch lEx As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Uses the first and last entries of mSelectedViews as the range. It does nothing when no view
    ''' is selected.
    ''' </summary>
    Private Sub MarkToken(ByVal iEditPosition As QDeEditPosition)
        Dim lStartViewToken As QDbViewToken = Nothing
        Dim lEndViewToken As QDbViewToken = Nothing

        If mSelectedViews.Count > 0 Then
            lStartViewToken = CType(mSelectedViews(0), QDbViewToken)
            lEndViewToken = CType(mSelectedViews(mSelectedViews.Count - 1), QDbViewToken)
            MarkToken(lStartViewToken, lEndViewToken, iEditPosition)
        End If
    End Sub
    ''' <summary>
    ''' Draws a bold red wavy underline under one token. Its 0-based StartPos and EndPos, plus 1 and
    ''' the cut-marker shift, are turned into line-1 coordinates by the editor's LexemParser. Any
    ''' exception, including a parser of another type, is caught and nothing is drawn.
    ''' </summary>
    Private Sub UnderlineToken(ByVal iViewToken As QDbViewToken)
        Try
            Dim lStartCoordPoint As CoordinatePoint = Nothing
            Dim lEndCoordPoint As CoordinatePoint = Nothing
            Dim lSnippetFormat As ISnippetFormat = Nothing
            Dim lOffset As Integer = 0

            If mCutViews.Contains(iViewToken) Then
                lOffset = mCutSymbol.Length
            End If

            lStartCoordPoint = DirectCast(Me.Parser, Syncfusion.Windows.Forms.Edit.Implementation.Parser.LexemParser).GetCoordinatePoint(1, iViewToken.Token.StartPos + 1 + lOffset)
            lEndCoordPoint = DirectCast(Me.Parser, Syncfusion.Windows.Forms.Edit.Implementation.Parser.LexemParser).GetCoordinatePoint(1, iViewToken.Token.EndPos + 1 + lOffset)
            lSnippetFormat = Me.RegisterUnderlineFormat(Color.Red, UnderlineStyle.Wave, UnderlineWeight.Bold)
            Me.SetUnderline(lStartCoordPoint, lEndCoordPoint, lSnippetFormat)
        Catch lEx As Exception
        End Try
    End Sub
#End Region 'Display Processing

#Region "Parsing Support"
    ''' <summary>
    ''' Checks the formula's syntax and underlines errors. Tokens that are already error tokens are
    ''' underlined at once. The non-empty tokens are then melted and converted to parser input and
    ''' parsed. A parse error sets IsCorrect to False and underlines the token found for it. Any
    ''' other result, including no parser input, sets IsCorrect to True.
    ''' </summary>
    Private Sub ParseTokens()
        Try
            Dim lCopyFormula As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
            Dim lToken As QDbFormulaToken = Nothing
            Dim lIndex As Integer = 0
            Dim lTokensToParse As ArrayList = Nothing
            Dim lParser As BExCommon.FormulaParser.Parser = Nothing
            Dim lParseNode As BExCommon.FormulaParser.SYMBOL = Nothing
            Dim lError As BExCommon.FormulaParser.error = Nothing
            Dim lEOF As BExCommon.FormulaParser.TOKEN = Nothing
            Dim lTokensource As QDbFormulaToken = Nothing
            Dim lErrorIndex As Integer = -1
            While lIndex < mFormula.Tokens.Count
                lToken = mFormula.Tokens(lIndex)
                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                    lCopyFormula.Add(lToken)
                End If
                If TypeOf lToken Is QDbFormulaTokenError Then
                    ' The index comes from the full token list, including empty tokens, which
                    ' matches the index into TokenViews.
                    lErrorIndex = mFormula.Tokens.IndexOf(lToken)
                    If mRoot IsNot Nothing AndAlso mRoot.TokenViews.Count > 0 Then
                        Me.UnderlineToken(CType(mRoot.TokenViews(lErrorIndex), QDbViewToken))
                    End If
                End If
                lIndex += 1
            End While

            lCopyFormula = QDbFormulaToken.MeltTokens(lCopyFormula)
            lTokensToParse = mFormula.ToParseTokens(lCopyFormula)
            If lTokensToParse IsNot Nothing Then
                lParser = New QueryDesigner.FormulaParser.syntax
                lParseNode = CType(lParser.Parse(lTokensToParse), BExCommon.FormulaParser.SYMBOL)
            End If

            ' The parser reports failure by returning an error symbol whose sym is the token it
            ' stopped at.
            If TypeOf lParseNode Is BExCommon.FormulaParser.error Then
                mFormula.IsCorrect = False
                lError = CType(lParseNode, BExCommon.FormulaParser.error)
                lEOF = CType(lError.sym, BExCommon.FormulaParser.TOKEN)
                ' An EOF symbol means the input ran out before the error showed itself. The top of
                ' the parse stack is then followed down to its last token, which is taken as the
                ' error position.
                If TypeOf lEOF Is BExCommon.FormulaParser.EOF Then
                    'EOF - error not found yet
                    'search the top of the error stack to determine the error position
                    Dim lStackEntry As BExCommon.FormulaParser.ParseStackEntry = lParser.GetTopOfStack
                    If lStackEntry IsNot Nothing Then
                        lEOF = ResolveError(lStackEntry.m_value)
                    End If
                End If
                If lEOF IsNot Nothing Then
                    'get the token source which produced the error
                    lTokensource = CType(lEOF.TokenSource, QDbFormulaToken)
                    ' For a value token that has sub-tokens, the first sub-token is looked up in
                    ' the formula instead of the value token.
                    If TypeOf lTokensource.ModelObject Is QDbValue AndAlso lTokensource.Tokens.Count > 0 Then
                        'if value token found take the operand token (extra filed(value field))
                        lTokensource = lTokensource.Tokens(0)
                    End If

                    'check if token source found
                    lErrorIndex = mFormula.Tokens.IndexOf(lTokensource)
                End If

                ' -1 means the source token is not in mFormula.Tokens. Nothing is underlined and a
                ' debug failure is logged.
                If lErrorIndex <> -1 Then
                    'Underline
                    If mRoot IsNot Nothing AndAlso mRoot.TokenViews.Count > 0 Then
                        Me.UnderlineToken(CType(mRoot.TokenViews(lErrorIndex), QDbViewToken))
                    End If
                Else
                    Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "error token not found (lErrorIndex = -1)", "")
                End If
            Else
                mFormula.IsCorrect = True
            End If

        Catch lEx As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Walks down a parse symbol through the top of each kids stack until it reaches a TOKEN. It
    ''' returns Nothing when a top entry is not a SYMBOL.
    ''' </summary>
    Private Function ResolveError(ByVal iSymbol As BExCommon.FormulaParser.SYMBOL) As BExCommon.FormulaParser.TOKEN
        Dim lResult As BExCommon.FormulaParser.TOKEN = Nothing
        If TypeOf iSymbol Is BExCommon.FormulaParser.TOKEN Then
            lResult = CType(iSymbol, BExCommon.FormulaParser.TOKEN)
        Else
            If TypeOf iSymbol.kids.Top Is BExCommon.FormulaParser.SYMBOL Then
                lResult = ResolveError(CType(iSymbol.kids.Top, BExCommon.FormulaParser.SYMBOL))
            End If
        End If
        Return lResult
    End Function
#End Region 'Parsing Support
#End Region

    Protected Overrides Sub OnDragEnter(ByVal iE As System.Windows.Forms.DragEventArgs)
        MyBase.OnDragEnter(iE)
    End Sub
    '''<summary>
    ''' Eventhandler for Dragover events in editcontrol
    ''' </summary>
    Protected Overrides Sub OnDragOver(ByVal iE As System.Windows.Forms.DragEventArgs)
        ' Maps the drag position to a token, highlights functions and non-value operands, and lets
        ' ItemDragOver handlers choose the drop effect.
        Dim lIntIndex As Long
        Dim lMouseOffset As Long
        Dim lPoint As Point
        Dim lIsFunctionOrOperand As Boolean = False
        Dim lViewToken As QDbViewToken = Nothing

        MyBase.OnDragOver(iE)

        'initialize selection in editcontrol
        Me.StopSelection()
        ' The effect stays None unless a handler sets one. The early exits below leave the drop
        ' refused.
        iE.Effect = DragDropEffects.None

        ' Drag coordinates are screen-based, so they are converted to client coordinates before
        ' computing an offset.
        lMouseOffset = OffsetFromMousePosition(Me.PointToClient(New Point(iE.X, iE.Y)))

        'mouse outside text
        If lMouseOffset = -1 Then
            Me.CurrentPosition = New Point(0, 0)
            Exit Sub
        End If

        If lViewToken Is Nothing Then
            lViewToken = GetViewTokenFromOffset(lMouseOffset)
        End If

        If lViewToken Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "no token found from offset", "")
            Exit Sub
        End If

        lPoint = New Point(CInt(lMouseOffset), 1)

        ' Only functions and operands that are not values count as targets to highlight.
        Select Case lViewToken.Token.TokenType
            Case QDeTokenType.OPERAND
                If Not TypeOf lViewToken.ModelObject Is QDbValue Then
                    lIsFunctionOrOperand = True
                End If
            Case QDeTokenType.FUNCTION
                lIsFunctionOrOperand = True
        End Select

        'Show Selection only different if current token is different from last one
        If mViewToken IsNot lViewToken Then
            mViewToken = lViewToken
            If lIsFunctionOrOperand Then
                MarkToken(mViewToken, QDeEditPosition.on)
            Else
                '-- Selektion rückgängig machen
                Me.SelectionCancel()
            End If
        End If

        'allow dragdrop on operands and functions
        mDragDropEventArgs = New QDaDragDropEventArgs(lViewToken)
        mDragDropEventArgs.KeyState = iE.KeyState
        mDragDropEventArgs.AllowedDragDropEffects = iE.AllowedEffect
        OnItemDragOver(mDragDropEventArgs)
        iE.Effect = mDragDropEventArgs.DragDropEffect
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal iE As System.Windows.Forms.DragEventArgs)
        ' The drop reuses the args from the last drag-over, so the target is the token last
        ' hovered. The position is always OnItem.
        MyBase.OnDragDrop(iE)
        mDragDropEventArgs.DropPosition = QDeRelativePositions.OnItem
        OnItemDragDrop(mDragDropEventArgs)
        Me.Focus()
    End Sub

    Protected Overrides Sub OnDragLeave(ByVal iE As System.EventArgs)
        MyBase.OnDragLeave(iE)

    End Sub
    ''' <summary>
    ''' Set Font styles
    ''' </summary>
    Private Sub SetFormat()
        ' Applies mFont to the default language format and to the format of every lexem.
        Dim lConfigLanguage As ConfigLanguage = CType(Configurator.DefaultLanguage, ConfigLanguage)
        lConfigLanguage.Format.Font = mFont
        For Each lLexem As ConfigLexem In lConfigLanguage.Lexems
            lLexem.Format.Font = mFont
        Next

    End Sub
    Private Sub InitializeComponent()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'QDiEditControl
        '
        Me.Name = "QDiEditControl"
        Me.StatusBarSettings.StatusPanel.MinWidth = 70
        Me.StatusBarSettings.TextPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarSettings.Visible = True
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private lContextMenu As ContextMenu = Nothing
    ''' <summary>
    ''' Gates RefreshControl only. The Root, Formula and TechnicalNamePresentation setters redraw
    ''' whatever its value.
    ''' </summary>
    Public IsRedrawAllowed As Boolean = False

    ''' <summary>
    ''' Views and tokens found in a cut during the last redraw. Position code uses them to shift by
    ''' the cut-marker length.
    ''' </summary>
    Private mCutViews As New QDcView(QDgGlobal.DisplayClassAndMethod & "- CutViews")
    Private mCutTokens As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod & "- CutTokens")
    ''' <summary>
    ''' Marker text placed around runs of cut tokens. Its length is added to positions of cut tokens
    ''' for the caret, selection and underline.
    ''' </summary>
    Private mCutSymbol As String = ""
    ''' <summary>
    ''' Font given to the language and all lexems by SetFormat.
    ''' </summary>
    Private mFont As New Font("Arial", 20)
End Class
