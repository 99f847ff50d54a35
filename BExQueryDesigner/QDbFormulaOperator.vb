''' <summary>
''' Describes one operator or function that the formula designer offers, holding its name, display
''' text, parameter count, priority, associativity, hidden flag and group. The constructor fills
''' every field and takes a new instance id, and all properties except Name and Text can be changed
''' afterwards. ToDisplayHeader lets the base class fill the view and then sets the view's name and
''' text. ContextMenu builds popup flags from the area the request comes from. CommandAllowed marks
''' clipboard and delete commands as allowed before handing the result to the base class.
''' </summary>
Friend Class QDbFormulaOperator
    Inherits QDbModelBase

#Region "Construction / Destruction"

    ''' <summary>
    ''' The key is set to the name, so Key and Name always agree.
    ''' </summary>
    Public Sub New( _
                ByVal iName As String, _
                ByVal iText As String, _
                ByVal iParamCount As Integer, _
                ByVal iIsFunction As Boolean, _
                ByVal iPriority As Integer, _
                ByVal iAssociative As Boolean, _
                ByVal iHidden As Boolean, _
                ByVal iOperatorGroup As QDbValue)

        mName = iName
        ' Field initializers run before this body, so mText already exists; the text is written
        ' into its Value rather than replacing the object.
        mText.Value = iText
        ParamCount = iParamCount
        IsFunction = iIsFunction
        Priority = iPriority
        Associative = iAssociative
        Hidden = iHidden
        OperatorGroup = iOperatorGroup
        ' Each instance takes a fresh id from QDgGlobal.NewInstanceId.
        _Instance = QDgGlobal.NewInstanceId()

        pKey = iName

    End Sub

#End Region

#Region "Properties"

    Private mName As String
    ''' <summary>
    ''' Holds the display text under the label "Text"; this class only reads and writes its Value.
    ''' </summary>
    Private mText As New QDpText("Text")
    Private mParamCount As Integer
    Private mIsFunction As Boolean
    Private mPriority As Integer
    Private mAssociative As Boolean
    Private mOperatorGroup As QDbValue
    Private mHidden As Boolean

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mText.Value
        End Get
    End Property

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            ' The operator reports no dependency collection to the base class.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Stored as given, with no range check.
    ''' </summary>
    Public Property ParamCount() As Integer
        Get
            Return mParamCount
        End Get
        Set(ByVal Value As Integer)
            mParamCount = Value
        End Set
    End Property

    Public Property IsFunction() As Boolean
        Get
            Return mIsFunction
        End Get
        Set(ByVal Value As Boolean)
            mIsFunction = Value
        End Set
    End Property

    ''' <summary>
    ''' Only values 1 to 4 map to an operator priority class in QDbFormulaToken.TokenType.
    ''' </summary>
    Public Property Priority() As Integer
        Get
            Return mPriority
        End Get
        Set(ByVal Value As Integer)
            mPriority = Value
        End Set
    End Property

    Public Property Associative() As Boolean
        Get
            Return mAssociative
        End Get
        Set(ByVal Value As Boolean)
            mAssociative = Value
        End Set
    End Property

    Public Property OperatorGroup() As QDbValue
        Get
            Return mOperatorGroup
        End Get
        Set(ByVal Value As QDbValue)
            mOperatorGroup = Value
        End Set
    End Property

    Public Property Hidden() As Boolean
        Get
            Return mHidden
        End Get
        Set(ByVal Value As Boolean)
            mHidden = Value
        End Set
    End Property

#End Region

#Region "Methods"
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim cResult As QDeToDisplayResult
        ' The base result is kept and returned unchanged. Name and Text are set after the base
        ' call, so they replace whatever the base put in the view.
        cResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        cView.Name = Name
        cView.Text = Text
        Return cResult
    End Function

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' Clipboard is added to the caller's flags rather than replacing them. For example,
        ' incoming flags X become X Or Clipboard Or InsertToken in the operator list. In any other
        ' area not listed below they become X Or Clipboard.
        cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
        Select Case iCommandContext.AreaType
            Case QDeAreaType.FormulaOperators
                cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
            Case QDeAreaType.FormulaEdit
                ' In the formula editor the whole menu is replaced by DeleteToken only. This drops
                ' the Clipboard flag and anything set by the caller, and no base menu is added.
                cPopupMenu = QDePopupMenu.DeleteToken
        End Select
    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' Cut, Copy, Paste and Delete are allowed in every area. A name not listed here leaves
        ' cResult untouched at this level.
        Select Case iCommand.Name
            Case "Cut"
                ToCommandAllowed(True, cResult)
            Case "Copy"
                ToCommandAllowed(True, cResult)
            Case "Paste"
                ToCommandAllowed(True, cResult)
            Case "Delete"
                ToCommandAllowed(True, cResult)
            ' Deleting an operator token is only allowed inside the formula editor, not in the
            ' operator list.
            Case "DeleteToken"
                If iCommandContext.AreaType = QDeAreaType.FormulaEdit Then
                    QDgGlobal.ToCommandAllowed(True, cResult)
                End If
        End Select
        ' The base call runs for every command after the cases above, so the base sees, and may
        ' change, any result set here.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

#End Region

End Class
