' Holds one node of a hierarchy: its key, parent key, child-flag, children subtree, technical
' name, internal value and texts. Internal code fills the key fields and the child-flag through
' write-only Friend setters. Outside callers can read those values back only through the private
' ISelHierNodeValue implementations, so through the interface they are read-only. The three text
' properties and DisplayText all forward to one shared SelTextObject. The node key also serves as
' the identifier this entry returns from _Key.
Partial Friend Class SelHierNodeValue : Inherits SelCollectionEntryBase : Implements ISelHierNodeValue

    ' *----------------------------------------------------------------------------*
    ' * methods
    ' *----------------------------------------------------------------------------*
    Friend Sub New()
        ' Gives every new node its own children collection, so Children is not Nothing right after
        ' construction; the "dummy" argument is handed to the collection constructor as is.
        pChildren = New SelHierNodeValues("dummy")
        ' LongText, MediumText, ShortText and DisplayText all dereference this object, so it must
        ' stay non-null if TextObject is ever reassigned.
        pTextObject = New SelTextObject
    End Sub

    Friend Property TextObject() As SelTextObject
        Get
            Return pTextObject
        End Get
        Set(ByVal Value As SelTextObject)
            pTextObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the same field that NodeKey sets, so the identifier is Nothing until NodeKey is
    ''' assigned and follows every later assignment.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pNodeKey
        End Get
    End Property

    ''' <summary>
    ''' This flag is stored on its own and is not derived from the Children collection, so it can
    ''' differ from whether Children actually holds entries.
    ''' </summary>
    Friend WriteOnly Property HasChildren() As Boolean
        Set(ByVal iValue As Boolean)
            pHasChildren = iValue
        End Set
    End Property

    Friend WriteOnly Property NodeKey() As String
        Set(ByVal iValue As String)
            pNodeKey = iValue
        End Set
    End Property

    Friend WriteOnly Property NodeIObjName() As String
        Set(ByVal iValue As String)
            pNodeIObjName = iValue
        End Set
    End Property

    Friend WriteOnly Property ParentKey() As String
        Set(ByVal iValue As String)
            pParentKey = iValue
        End Set
    End Property

    ''' <summary>
    ''' the hierarchical subtree of this node
    ''' </summary>
    Property Children() As ISelHierNodeValues Implements ISelHierNodeValue.Children
        Get
            Return pChildren
        End Get
        Set(ByVal iValue As ISelHierNodeValues)
            ' Replaces the collection created in the constructor with whatever the caller
            ' supplies.
            pChildren = iValue
        End Set
    End Property

    Property TechName() As String Implements ISelHierNodeValue.TechName
        Get
            Return pTechName
        End Get
        Set(ByVal iTechName As String)
            pTechName = iTechName
        End Set
    End Property

    ''' <summary>
    ''' long description of node (only set in SP05).
    ''' </summary>
    Property LongText() As String Implements ISelHierNodeValue.LongText
        Get
            ' Goes straight to the shared text object, so a change here shows up at once in
            ' DisplayText.
            Return TextObject.LongText
        End Get
        Set(ByVal Value As String)
            TextObject.LongText = Value
        End Set
    End Property

    ''' <summary>
    ''' medium length description of node (only set in SP05).
    ''' </summary>
    Property MediumText() As String Implements ISelHierNodeValue.MediumText
        Get
            Return TextObject.MediumText
        End Get
        Set(ByVal Value As String)
            TextObject.MediumText = Value
        End Set
    End Property

    ''' <summary>
    ''' short description of node (only set in SP05).
    ''' </summary>
    Property ShortText() As String Implements ISelHierNodeValue.ShortText
        Get
            Return TextObject.ShortText
        End Get
        Set(ByVal Value As String)
            TextObject.ShortText = Value
        End Set
    End Property

    ''' <summary>
    ''' longest description of node (only set in SP05).
    ''' </summary>
    ReadOnly Property DisplayText() As String Implements ISelHierNodeValue.DisplayText
        Get
            ' SelTextObject chooses among the long, medium and short texts, so this result changes
            ' whenever any of the three setters above is used.
            Return TextObject.GetLongestAvailableText
        End Get
    End Property

    ''' <summary>
    ''' Explicit interface implementation: a caller holding ISelHierNodeValue sees HasChildren as
    ''' read-only, while assignment is possible only through the Friend setter of the same name; the
    ''' three members below follow the same pattern.
    ''' </summary>
    Private ReadOnly Property ISelHierNodeValue_HasChildren() As Boolean Implements ISelHierNodeValue.HasChildren
        Get
            Return pHasChildren
        End Get
    End Property

    Private ReadOnly Property ISelHierNodeValue_NodeKey() As String Implements ISelHierNodeValue.NodeKey
        Get
            ' Returns the same field as _Key, so the interface NodeKey and the entry identifier
            ' always agree.
            Return pNodeKey
        End Get
    End Property

    Private ReadOnly Property ISelHierNodeValue_ParentKey() As String Implements ISelHierNodeValue.ParentKey
        Get
            Return pParentKey
        End Get
    End Property

    Private ReadOnly Property ISelHierNodeValue_NodeIObjName() As String Implements ISelHierNodeValue.NodeIObjName
        Get
            Return pNodeIObjName
        End Get
    End Property

    ''' <summary>
    ''' Internal representation for search help exit node.
    ''' </summary>
    Public Property InternalValue() As String Implements ISelHierNodeValue.InternalValue
        Get
            ' Kept in its own field; nothing here derives it from the node key or sets one from
            ' the other.
            Return pInternalValue
        End Get
        Set(ByVal iValue As String)
            pInternalValue = iValue
        End Set
    End Property
End Class
