' Defines the entries of a metadata tree and of the steps taken through it: meta items, their
' parameters, parameter values, navigation steps and commands. Every class inherits
' BExCWCollectionEntryBase and supplies its key through _Key. The key is the stored name for all
' classes except BExCWStep, whose key is its step number as text. The links run downward and can
' recurse: a BExCWMetaItem holds BExCWItemParams, a BExCWItemParam holds BExCWParamValues, and a
' BExCWParamValue can hold a further BExCWMetaItems list. A BExCWStep records what was chosen at
' one position, together with the list it was chosen from.
#Region "Repräsentation eines Metainfo Knoten"
''' <summary>
''' Node keyed by Name. The Name setter writes the same field that _Key returns, so Key changes with
''' it, and this class raises no KeyChanged event.
''' </summary>
Public Class BExCWMetaItem
    Inherits BExCWCollectionEntryBase

#Region "Declarations"
    ''' <summary>
    ''' Child items below this node. HasChildren is a separate flag and is not computed from this
    ''' list, so callers set both.
    ''' </summary>
    Protected pChildren As BExCWMetaItems
    Protected pHasChildren As Boolean
    Protected pName As String
    Protected pDescription As String
    Protected pHelpText As String
    ''' <summary>
    ''' The parent is recorded only by its name as a string, not as an object reference.
    ''' </summary>
    Protected pParentName As String
    Protected pItemCategory As CWTItemCategory
    ''' <summary>
    ''' Parameters that belong to this item. A BExCWStep built for a parameter choice takes its list
    ''' from here.
    ''' </summary>
    Protected pParameters As BExCWItemParams
#End Region

#Region "Ctor"
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Overrides Property Key"
    'Overriden property.
    Protected Overrides ReadOnly Property _Key() As String
        Get
            ' Returns Nothing until Name has been set.
            Return pName
        End Get
    End Property
#End Region

#Region "public Properties"
    Public Property Children() As BExCWMetaItems
        Get
            Return pChildren
        End Get
        Set(ByVal Value As BExCWMetaItems)
            pChildren = Value
        End Set
    End Property

    Public Property HasChildren() As Boolean
        Get
            Return pHasChildren
        End Get
        Set(ByVal Value As Boolean)
            pHasChildren = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            pName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return pHelpText
        End Get
        Set(ByVal Value As String)
            pHelpText = Value
        End Set
    End Property

    Public Property ParentName() As String
        Get
            Return pParentName
        End Get
        Set(ByVal Value As String)
            pParentName = Value
        End Set
    End Property

    Public Property ItemCategory() As CWTItemCategory
        Get
            Return pItemCategory
        End Get
        Set(ByVal Value As CWTItemCategory)
            pItemCategory = Value
        End Set
    End Property

    Public Property Parameters() As BExCWItemParams
        Get
            Return pParameters
        End Get
        Set(ByVal Value As BExCWItemParams)
            pParameters = Value
        End Set
    End Property
#End Region
End Class
#End Region

#Region "Repräsentation eines Metainfo Parameters"
''' <summary>
''' Parameter of a meta item, keyed by Name. Its possible values are held in Values, and
''' ParamCategory states what kind of input it takes.
''' </summary>
Public Class BExCWItemParam
    Inherits BExCWCollectionEntryBase

#Region "Declarations"
    ''' <summary>
    ''' Candidate values of this parameter. HasChildren is stored independently of this list.
    ''' </summary>
    Protected pValues As BExCWParamValues
    Protected pHasChildren As Boolean
    Protected pName As String
    Protected pDescription As String
    Protected pHelpText As String
    Protected pParentName As String
    Protected pParamCategory As CWTParamCategory
#End Region

#Region "Ctor"
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Overrides Property Key"
    'Overriden property.
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pName
        End Get
    End Property
#End Region

#Region "public Properties"
    Public Property Values() As BExCWParamValues
        Get
            Return pValues
        End Get
        Set(ByVal Value As BExCWParamValues)
            pValues = Value
        End Set
    End Property

    Public Property HasChildren() As Boolean
        Get
            Return pHasChildren
        End Get
        Set(ByVal Value As Boolean)
            pHasChildren = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            pName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return pHelpText
        End Get
        Set(ByVal Value As String)
            pHelpText = Value
        End Set
    End Property

    Public Property ParentName() As String
        Get
            Return pParentName
        End Get
        Set(ByVal Value As String)
            pParentName = Value
        End Set
    End Property

    Public Property ParamCategory() As CWTParamCategory
        Get
            Return pParamCategory
        End Get
        Set(ByVal Value As CWTParamCategory)
            pParamCategory = Value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "Repräsentation eines Metainfo Parameterwertes"
''' <summary>
''' Value of a parameter, keyed by Name. Unlike BExCWItemParam it carries a Children list of
''' BExCWMetaItems, so choosing a value can open a further level of meta items.
''' </summary>
Public Class BExCWParamValue
    Inherits BExCWCollectionEntryBase

#Region "Declarations"
    Protected pChildren As BExCWMetaItems
    Protected pHasChildren As Boolean
    Protected pName As String
    Protected pDescription As String
    Protected pHelpText As String
    Protected pParentName As String
    ''' <summary>
    ''' Uses the same enumeration as BExCWItemParam.ParamCategory.
    ''' </summary>
    Protected pParamCategory As CWTParamCategory
#End Region

#Region "Ctor"
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Overrides Property Key"
    'Overriden property.
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pName
        End Get
    End Property
#End Region

#Region "public Properties"
    Public Property Children() As BExCWMetaItems
        Get
            Return pChildren
        End Get
        Set(ByVal Value As BExCWMetaItems)
            pChildren = Value
        End Set
    End Property

    Public Property HasChildren() As Boolean
        Get
            Return pHasChildren
        End Get
        Set(ByVal Value As Boolean)
            pHasChildren = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            pName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return pHelpText
        End Get
        Set(ByVal Value As String)
            pHelpText = Value
        End Set
    End Property

    Public Property ParentName() As String
        Get
            Return pParentName
        End Get
        Set(ByVal Value As String)
            pParentName = Value
        End Set
    End Property

    Public Property ParamCategory() As CWTParamCategory
        Get
            Return pParamCategory
        End Get
        Set(ByVal Value As CWTParamCategory)
            pParamCategory = Value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "Repräsentation eines Navigationsschritts"
''' <summary>
''' One step of a navigation path, keyed by its step number rather than by a name. Each step holds
''' either a meta item selection or a parameter selection, depending on which constructor built it.
''' </summary>
Public Class BExCWStep
    Inherits BExCWCollectionEntryBase

#Region "Declarations"
    Protected pStepCount As Integer
    ''' <summary>
    ''' Filled only by the meta item constructor; the parameter constructor leaves this and
    ''' pMetaItems as Nothing.
    ''' </summary>
    Protected pSelectedMetaItem As BExCWMetaItem
    Protected pItemParams As BExCWItemParams
    ''' <summary>
    ''' Filled only by the parameter constructor; the meta item constructor leaves this and
    ''' pItemParams as Nothing.
    ''' </summary>
    Protected pSelectedItemParam As BExCWItemParam
    Protected pMetaItems As BExCWMetaItems
    Protected pDescription As String
    Protected pHelpText As String
    Protected pParentName As String
    Protected pItemCategory As CWTItemCategory
#End Region

#Region "Ctor"
    Friend Sub New(ByVal iStepCount As Integer, ByVal iMetaItem As BExCWMetaItem, ByVal iMetaItems As BExCWMetaItems)
        MyBase.New()

        pStepCount = iStepCount
        pSelectedMetaItem = iMetaItem
        pMetaItems = iMetaItems

        ' The category comes from the selected item first, otherwise from the first entry of the
        ' offered list. If both are Nothing or the list is empty, pItemCategory keeps its default
        ' ItemGroup, the first enum member. Example: iMetaItem is Nothing and the list's first
        ' item has category Item, so the step gets Item.
        If iMetaItem IsNot Nothing Then
            pItemCategory = iMetaItem.ItemCategory
        ElseIf iMetaItems IsNot Nothing Then
            If iMetaItems.Count > 0 Then
                pItemCategory = iMetaItems.Item(0).ItemCategory
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a parameter step. The category is fixed to ItemParams whatever the arguments hold,
    ''' and iParam may be Nothing.
    ''' </summary>
    Friend Sub New(ByVal iStepCount As Integer, ByVal iParam As BExCWItemParam, ByVal iParams As BExCWItemParams)
        MyBase.New()

        pStepCount = iStepCount
        pSelectedItemParam = iParam
        pItemParams = iParams
        pItemCategory = CWTItemCategory.ItemParams
    End Sub
#End Region

#Region "Overrides Property Key"
    'Overriden property.
    Protected Overrides ReadOnly Property _Key() As String
        Get
            ' The integer is converted to text, so step 3 has key "3". Changing StepCount
            ' therefore changes Key.
            Return CStr(pStepCount)
        End Get
    End Property
#End Region

#Region "Properties"
    Public Property StepCount() As Integer
        Get
            Return pStepCount
        End Get
        Set(ByVal Value As Integer)
            pStepCount = Value
        End Set
    End Property

    Public Property SelectedMetaItem() As BExCWMetaItem
        Get
            Return pSelectedMetaItem
        End Get
        Set(ByVal Value As BExCWMetaItem)
            pSelectedMetaItem = Value
        End Set
    End Property

    Public Property ItemParams() As BExCWItemParams
        Get
            Return pItemParams
        End Get
        Set(ByVal Value As BExCWItemParams)
            pItemParams = Value
        End Set
    End Property

    Public Property SelectedItemParam() As BExCWItemParam
        Get
            Return pSelectedItemParam
        End Get
        Set(ByVal Value As BExCWItemParam)
            pSelectedItemParam = Value
        End Set
    End Property

    Public Property MetaItems() As BExCWMetaItems
        Get
            Return pMetaItems
        End Get
        Set(ByVal Value As BExCWMetaItems)
            pMetaItems = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return pHelpText
        End Get
        Set(ByVal Value As String)
            pHelpText = Value
        End Set
    End Property

    Public Property ParentName() As String
        Get
            Return pParentName
        End Get
        Set(ByVal Value As String)
            pParentName = Value
        End Set
    End Property

    Public Property ItemCategory() As CWTItemCategory
        Get
            Return pItemCategory
        End Get
        Set(ByVal Value As CWTItemCategory)
            pItemCategory = Value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "Repräsentation eines CW Kommandos"
''' <summary>
''' Command keyed by its name. The name is also kept as the "CMD" entry of a key/value table.
''' </summary>
Public Class BExCWCommand
    Inherits BExCWCollectionEntryBase

#Region "Declarations"
    Protected pName As String
    Protected pDescription As String
    Protected pHelpText As String
    ''' <summary>
    ''' Key/value pairs of the command. The "CMD" entry holds the command name.
    ''' </summary>
    Protected pKeyValueNotation As Hashtable
#End Region

#Region "Ctor"
    ''' <summary>
    ''' Accepts only a table that contains a "CMD" key; otherwise it throws "Invalid Command".
    ''' </summary>
    Public Sub New(ByVal iKeyValueNotation As Hashtable)
        MyBase.New()

        ' AndAlso stops at a Nothing table before Contains is called, so a missing table also ends
        ' in the "Invalid Command" exception.
        If iKeyValueNotation IsNot Nothing AndAlso iKeyValueNotation.Contains("CMD") Then
            pName = CStr(iKeyValueNotation("CMD"))
            ' Stores the caller's Hashtable reference itself. Later changes the caller makes to
            ' that table are visible through KeyValueNotation.
            pKeyValueNotation = iKeyValueNotation
        Else
            Throw New Exception("Invalid Command")
        End If
    End Sub

    Friend Sub New(ByVal iName As String)
        MyBase.New()

        ' Builds a fresh table whose only entry is "CMD" mapped to the given name.
        pName = iName
        pKeyValueNotation = New Hashtable
        pKeyValueNotation.Add("CMD", pName)
    End Sub
#End Region

#Region "Overrides Property Key"
    'Overriden property.
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pName
        End Get
    End Property
#End Region


#Region "Properties"
    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            ' Changes pName and so Key, but leaves the "CMD" entry of KeyValueNotation at its old
            ' value.
            pName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return pHelpText
        End Get
        Set(ByVal Value As String)
            pHelpText = Value
        End Set
    End Property

    Public Property KeyValueNotation() As Hashtable
        Get
            Return pKeyValueNotation
        End Get
        Set(ByVal Value As Hashtable)
            ' Replacing the table does not update Name or Key.
            pKeyValueNotation = Value
        End Set
    End Property
#End Region

End Class
#End Region
