' Makes a button that inserts one formula token into a formula edit control through the
' InsertToken command. One of three public Init overloads must run first. Each ends in the private
' Init, which wraps the model object in a token if needed and renders it in a formula-edit display
' context for the caption. It also stores the edit control and command manager. A click runs the
' command on a view holding the rendered token and then refocuses the edit control.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl

#End Region

''' <summary>
''' a button which is an operator
''' </summary>
''' <remarks></remarks>
Partial Friend Class QDiButtonOperator
    Inherits Syncfusion.Windows.Forms.ButtonAdv
    ''' <summary>
    ''' Set directly by the token overload of Init; otherwise created in the private Init from
    ''' mModelObject.
    ''' </summary>
    Private mToken As QDbFormulaToken

#Region "Properties"

    Private mModelObject As IQDDisplayable
    Private mTokens As QDcFormulaToken
    Private mOffset As Int32
    Private mCursorPosition As Int32

    Private WithEvents mEditControl As QDiEditControl

    Private mCommandManager As QDbCommandManager
    Private mCommandInsertToken As QDbCommandInsertToken

    Private mViewToken As QDbViewToken

#End Region

#Region "Init"

    Public Sub New()
        MyBase.New()
        Me.UseVisualStyle = True
        Me.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Custom
        Me.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.None
    End Sub

    Private mDisplayContext As QDbDisplayContext

    Public Sub Init(ByVal iNumber As String, ByVal iTokens As QDcFormulaToken, ByVal iEditControl As QDiEditControl)
        ' The number string becomes a constant value created for the formula meta type.
        mModelObject = CType(QDgGlobal.CreateValue(QDeLowHighFlag.Constant, iNumber, QDmMetaBase.MetaFormula), IQDDisplayable)
        Me.Init(iTokens, iEditControl)
    End Sub

    Public Sub Init(ByVal iToken As QDbFormulaToken, ByVal iTokens As QDcFormulaToken, ByVal iEditControl As QDiEditControl)
        mModelObject = iToken.ModelObject
        mToken = iToken

        Me.Init(iTokens, iEditControl)

    End Sub

    Public Sub Init(ByVal iModelObject As IQDDisplayable, ByVal iTokens As QDcFormulaToken, ByVal iEditControl As QDiEditControl)
        mModelObject = iModelObject
        Me.Init(iTokens, iEditControl)
    End Sub

    Private Sub Init(ByVal iTokens As QDcFormulaToken, ByVal iEditControl As QDiEditControl)
        ' Only the token overload sets mToken beforehand; the other overloads get a fresh token
        ' wrapping their model object.
        If mToken Is Nothing Then
            mToken = New QDbFormulaToken(mModelObject)
        End If

        mDisplayContext = New QDbDisplayContext(QDeAreaType.FormulaEdit)
        ' Rendering the token fills mViewToken, whose Text becomes the button caption.
        mViewToken = CType(mToken.ToDisplayViewGet(mDisplayContext, ""), QDbViewToken)
        CType(mToken, IQDDisplayable).ToDisplay(mViewToken, mDisplayContext)
        Me.Text = mViewToken.Text

        mTokens = iTokens
        mEditControl = iEditControl

        ' Resolved once here; Execute relies on it, so Init must run before the first click.
        mCommandManager = QDgGlobal.CommandManager(Me)
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property ModelObject() As IQDDisplayable
        Get
            Return mModelObject
        End Get
    End Property

    Public ReadOnly Property Tokens() As QDcFormulaToken
        Get
            Return mTokens
        End Get
    End Property

    Public Property Offset() As Int32
        Get
            Return mOffset
        End Get
        Set(ByVal Value As Int32)
            mOffset = Value
        End Set
    End Property

    Public ReadOnly Property ViewToken() As QDbViewToken
        Get
            Return mViewToken
        End Get
    End Property

#End Region

#Region "Events"

    Public Function Execute() As Boolean

        Dim view As QDcView = New QDcView(QDgGlobal.DisplayClassAndMethod)
        ' The command context carries a one-item view holding this button's rendered token, which
        ' is what InsertToken receives.
        view.Add(mViewToken, False)
        Dim context As QDbCommandContext = _
            New QDbCommandContext(QDeAreaType.FormulaEdit, view)

        mCommandInsertToken = CType(mCommandManager.CommandGet("InsertToken", _
                                                               context), QDbCommandInsertToken)
        mCommandManager.DoExecuteCommand(mCommandInsertToken)

    End Function

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)

        Me.Execute()
        ' Focus returns to the edit control so that typing continues after the insert.
        mEditControl.Focus()
    End Sub

#End Region

End Class
