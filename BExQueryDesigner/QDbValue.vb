' Represents one characteristic value, a key plus a text, in the designer's model. It exposes that
' value to the selector through ISelSelectionValue, through the IQDValueType lookup of its display
' characteristic and through IQDCallLate. The key held in Name also serves as technical name,
' internal value and external value, while the long, medium and short texts all come from Text.
' Display strings are built by QDgGlobal.GetDisplayText from the key, the resolved text and a
' technical-name presentation, which is Nil everywhere except TextComboBox. The characteristic
' passed at construction is kept apart from the characteristic the value is shown under, which is
' found by walking view nodes.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.model
Imports dramevel.bi.et.common.usage
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.selector.api
Imports SAP.Connector

Friend Class QDbValue
    Inherits QDbNamedObject
    Implements ISelSelectionValue
    Implements IQDValueType
    Implements IQDCallLate

#Region " Members"
    ''' <summary>
    ''' Only decides whether LowHighFlag reports Constant or Value; no other member of the class
    ''' reads it.
    ''' </summary>
    Private mIsConstantValue As Boolean

    ''' <summary>
    ''' Characteristic the value belongs to; it stays Nothing for values built with the two
    ''' constructors that take no characteristic.
    ''' </summary>
    Protected pCharacteristic As QDbCharacteristic

    ''' <summary>
    ''' Shared placeholder with an empty key; being Shared, this one instance is used by every
    ''' caller, so any change to it is seen everywhere.
    ''' </summary>
    Public Shared Empty As New QDbValue("", "(empty)")

    ''' <summary>
    ''' Used only by TextComboBox; it starts as Nil, so until it is set TextComboBox returns the
    ''' same string as ToString().
    ''' </summary>
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil
#End Region ' Members

#Region " Constructors"
    Private Sub Init(ByVal iCharacteristic As QDbCharacteristic)
        ' Every constructor passes through here, so every value gets the same icon.
        Me.pIconId = QDgConstants.IconId.Value
        pCharacteristic = iCharacteristic
    End Sub 'Init

    Public Sub New(ByVal iName As String)
        MyBase.New(iName, "")
        Init(Nothing)
    End Sub '(Name)

    Public Sub New(ByVal iName As String, ByVal iText As String)
        MyBase.New(iName, iText)
        Init(Nothing)
    End Sub '(Name, Text)

    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, ByVal iName As String)
        Me.New(iCharacteristic, iName, "")
    End Sub '(Characteristic, Name)

    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, ByVal iName As String, ByVal iText As String)
        ' Unlike the name-only constructors, this one builds the base without name and text and
        ' fills them in afterwards.
        MyBase.New()

        Init(iCharacteristic)
        pName.Value = iName

        ' An empty text is not stored, which leaves Text on its default, and TextDefault makes
        ' that default the key.
        If iText <> "" Then
            Me.pText.value = iText
        End If
    End Sub '(Characteristic, Name, Text)
#End Region ' Constructors

#Region " Properties"
    ''' <summary>The default of Text (found by its name, see QDpPropertyBase.CanProvideDefault): a value without a text shows its key.</summary>
    Private ReadOnly Property TextDefault() As String
        Get
            Return Name
        End Get
    End Property

    Public Overrides ReadOnly Property LowHighFlag() As QDeLowHighFlag
        Get
            If mIsConstantValue Then
                Return QDeLowHighFlag.Constant
            Else
                Return QDeLowHighFlag.Value
            End If
        End Get
    End Property

    Public Shadows Property Name() As String
        Get
            Return MyBase.Name.value
        End Get
        Set(ByVal Value As String)
            ' Writes only when the key actually changes, so assigning the current key does
            ' nothing.
            If MyBase.Name.value <> Value Then
                MyBase.Name.value = Value
            End If
        End Set
    End Property

    Public Property IsConstantValue() As Boolean
        Get
            Return mIsConstantValue
        End Get
        Set(ByVal Value As Boolean)
            mIsConstantValue = Value
        End Set
    End Property
#End Region ' Properties

#Region " Methods"
    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            Characteristic = pCharacteristic
        End Get
    End Property 'Characteristic

    ''' <summary>
    ''' Goes two levels up the view tree: the value node's grandparent carries the characteristic as
    ''' its ModelObject. A missing parent or grandparent returns Nothing and trips the debug
    ''' assertion. A grandparent whose model object is of another type makes DirectCast throw. A
    ''' Nothing view returns Nothing without asserting.
    ''' </summary>
    Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic
        Dim lCharacteristic As QDbCharacteristic = Nothing

        If Not iView Is Nothing Then
            Dim lViewNode As QDbViewNode
            Dim lParentNode As QDbViewNode

            lViewNode = DirectCast(iView, QDbViewNode)
            lParentNode = DirectCast(lViewNode.Parent, QDbViewNode)
            If Not lParentNode Is Nothing Then
                lParentNode = DirectCast(lParentNode.Parent, QDbViewNode)
                If Not lParentNode Is Nothing Then
                    lCharacteristic = DirectCast(lParentNode.ModelObject, QDbCharacteristic)
                End If
            End If

            Log.Debug.Assert((Not lCharacteristic Is Nothing), (QDgGlobal.DisplayClassAndMethod + "- DisplayCharacteristic not found!"))
        End If

        Return lCharacteristic
    End Function 'DisplayCharacteristic

    ' Item ViewPoolId
    Public Overrides ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            'Create a ViewPoolId unique for each possible DisplayCharacteristic
            Dim s As String

            ' Prefixing the parent characteristic's pool id keeps the same value apart when it is
            ' shown under different characteristics. Example: a base id V under a parent whose
            ' pool id is C yields C_V. iDisplayContext itself must not be Nothing, since it is
            ' dereferenced.
            s = MyBase.ViewPoolId(iDisplayContext)

            If Not iDisplayContext.ParentCharacteristic Is Nothing Then
                s = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) + "_" + s
            End If

            Return s
        End Get

    End Property 'ViewPoolId

    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Description = QDgGlobal.TextPool("162", "Value") 'value

                Case Else
                    Description = MyBase.Description(iDescriptionType)

            End Select 'Case

        End Get

    End Property 'Description

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        ' These four commands are switched off for values and all others are allowed. The base
        ' call afterwards receives cResult already set, because it is passed ByRef.
        Select Case iCommand.Name
            Case "WhereUsed"
                QDgGlobal.ToCommandAllowed(False, cResult)

            Case "EditElement"
                QDgGlobal.ToCommandAllowed(False, cResult)

            Case "ChangeEditDisplay"
                QDgGlobal.ToCommandAllowed(False, cResult)

            Case "EditText"
                QDgGlobal.ToCommandAllowed(False, cResult)

            Case Else
                QDgGlobal.ToCommandAllowed(True, cResult)

        End Select 'Case

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub 'CommandAllowed

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        'disallow context menu if FormulaEdit
        If (iCommandContext.AreaType = QDeAreaType.FormulaEdit) Then
            ' Flags are OR-ed into whatever the caller already set. In the formula editor only
            ' DeleteToken is added and the base menu is skipped.
            cPopupMenu = cPopupMenu Or QDePopupMenu.DeleteToken
        Else
            ' Everywhere else clipboard entries are added before the base adds its own flags.
            cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
            MyBase.ContextMenu(iCommandContext, cPopupMenu)
        End If
    End Sub 'ContextMenu

    Public Overrides Function ToString() As String
        ' Uses the Nil presentation, and DisplayText returns the same string; the overload below
        ' lets the caller choose the presentation.
        Return QDgGlobal.GetDisplayText(Name, Text.ValueResolved(), QDeTechnicalNamePresentation.Nil)
    End Function

    Public Overloads Function ToString(ByVal iTechnicalNamePresentation As QDeTechnicalNamePresentation) As String
        Return QDgGlobal.GetDisplayText(Name, Text.ValueResolved(), iTechnicalNamePresentation)
    End Function

    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            mTechnicalNamePresentation = Value
        End Set
    End Property

    ReadOnly Property TextComboBox() As String
        Get
            Return ToString(mTechnicalNamePresentation)
        End Get
    End Property

    ReadOnly Property DisplayText() As String Implements ISelSelectionValue.DisplayText
        Get
            Return QDgGlobal.GetDisplayText(Name, Text.ValueResolved(), QDeTechnicalNamePresentation.Nil)
        End Get

    End Property

    Private Function ISelSelectionValue_AttributeKey(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeKey
        ' Attribute lookups are not supported for a plain value: reaching this trips a debug
        ' assertion and returns an empty string.
        Debug.Assert(False)
        Return ""
    End Function

    Private Function ISelSelectionValue_AttributeText(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeText
        Debug.Assert(False)
        Return ""
    End Function

    Private Property ISelSelectionValue_Children() As ISelSelectionValues Implements ISelSelectionValue.Children
        Get
            ' A value has no child values, so the selector always gets Nothing; setting children
            ' only asserts.
            Return Nothing
        End Get
        Set(ByVal Value As ISelSelectionValues)
            Debug.Assert(False)
        End Set

    End Property

    Private Property TechName() As String Implements ISelSelectionValue.TechName
        Get
            ' The key is the technical name; writes through the selector interface only assert and
            ' change nothing.
            TechName = Name
        End Get
        Set(ByVal Value As String)
            Debug.Assert(False)
        End Set

    End Property

    Private Property LongText() As String Implements ISelTexts.LongText
        Get
            ' Returns the raw Text.Value rather than the resolved text used by DisplayText and
            ' ToString. The medium and short texts below return this same string.
            Return Text.Value
        End Get
        Set(ByVal Value As String)
            Debug.Assert(False)
        End Set

    End Property

    Private Property ISelTexts_MediumText() As String Implements ISelTexts.MediumText
        Get
            Return LongText
        End Get
        Set(ByVal Value As String)
            Debug.Assert(False)
        End Set

    End Property

    Private Property ISelTexts_ShortText() As String Implements ISelTexts.ShortText
        Get
            Return LongText
        End Get
        Set(ByVal Value As String)
            Debug.Assert(False)
        End Set

    End Property

    Public ReadOnly Property InternalValue() As String Implements ISelSelectionValue.InternalValue
        Get
            ' InternalValue, InternalValueNC and ExternalValueNC all hand back the key unchanged.
            Return TechName
        End Get

    End Property

    Public ReadOnly Property InternalValueNC() As String Implements ISelSelectionValue.InternalValueNC
        Get
            Return TechName
        End Get

    End Property

    Public ReadOnly Property ExternalValueNC() As String Implements ISelSelectionValue.ExternalValueNC
        Get
            Return Me.TechName
        End Get

    End Property

    Public Property NodeIObjName() As String Implements ISelSelectionValue.NodeIObjName
        Get
            ' Always reports the same node info object name; assignments are discarded.
            Return "0HIER_NODE"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property IsLeafNode() As Boolean
        Get
            ' Always False; assignments are discarded.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Function CallLateAllowed(ByVal iAggregation As QDeAggregationType) As Boolean Implements IQDCallLate.CallLateAllowed
        ' Allowed for every aggregation type.
        Return True
    End Function
#End Region ' Methods
End Class 'QDbValue
