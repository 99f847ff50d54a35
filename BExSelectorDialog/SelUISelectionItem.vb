' Models one entry of a UI selection: a key and display text, a selection type and operator,
' exclusion and offset flags, and an opaque tag. Key and Text reach the interface through private
' read-only members that forward to Friend read/write properties. Code in this assembly can
' therefore change them, while callers holding the interface can only read them. IsEqual decides
' which items count as duplicates, for example in SelUISelection.Add. Clone builds a new item from
' the constructor fields.
Imports dramevel.bi.et.selector.api

''' <summary>
''' Summary of SelUISelectionItem.
''' </summary>
Friend Class SelUISelectionItem
    Implements ISelUISelectionItem

    ' Members
    Private pSelectionType As SelUISelectionType
    Private pKey As String
    Private pText As String
    Private pIsExcluded As Boolean
    ''' <summary>
    ''' Not a constructor argument, so it starts False and changes only through HasOffset.
    ''' </summary>
    Private pHasOffset As Boolean
    Private pTag As Object
    Private pOperatorType As SELTOperatorType

    ' Constructor
    Public Sub New(ByVal iSelectionType As SelUISelectionType, _
                   ByVal iKey As String, _
                   ByVal iText As String, _
                   ByVal iIsExcluded As Boolean, _
                   ByVal iOperatorType As SELTOperatorType, _
                   ByVal iTag As Object)
        MyBase.New()
        pSelectionType = iSelectionType
        pKey = iKey
        pText = iText
        pIsExcluded = iIsExcluded
        pOperatorType = iOperatorType
        pTag = iTag
    End Sub

    ' Properties
    Public Property IsExcluded() As Boolean Implements ISelUISelectionItem.IsExcluded
        Get
            Return pIsExcluded
        End Get
        Set(ByVal Value As Boolean)
            pIsExcluded = Value
        End Set
    End Property

    ''' <summary>
    ''' Callers holding ISelUISelectionItem see Key as read-only, while Friend code can set it
    ''' through the Key property below.
    ''' </summary>
    Private ReadOnly Property ISelUISelectionItem_Key() As String Implements ISelUISelectionItem.Key
        Get
            Return Key
        End Get
    End Property

    Friend Property Key() As String
        Get
            Return pKey
        End Get
        Set(ByVal Value As String)
            pKey = Value
        End Set
    End Property

    Public ReadOnly Property SelectionType() As SelUISelectionType Implements ISelUISelectionItem.SelectionType
        Get
            Return pSelectionType
        End Get
    End Property

    Public ReadOnly Property OperatorType() As SELTOperatorType Implements ISelUISelectionItem.OperatorType
        Get
            Return pOperatorType
        End Get
    End Property

    Public Property HasOffset() As Boolean Implements ISelUISelectionItem.HasOffset
        Get
            Return pHasOffset
        End Get
        Set(ByVal Value As Boolean)
            pHasOffset = Value
        End Set
    End Property

    Public ReadOnly Property Tag() As Object Implements ISelUISelectionItem.Tag
        Get
            Return pTag
        End Get
    End Property

    Private ReadOnly Property ISelUISelectionItem_Text() As String Implements ISelUISelectionItem.Text
        Get
            Return Text
        End Get
    End Property

    Friend Property Text() As String
        Get
            Return pText
        End Get
        Set(ByVal Value As String)
            pText = Value
        End Set
    End Property

    ' Functions
    Public Function IsEqual(ByVal iOther As ISelUISelectionItem) As Boolean Implements ISelUISelectionItem.IsEqual
        ' Compares key, operator type, offset flag and selection type only. Text, IsExcluded and
        ' Tag are ignored, so an excluded and an included item with the same key are equal. VB
        ' string comparison treats a Nothing key as equal to an empty one, and a Nothing argument
        ' throws NullReferenceException.
        With iOther
            If pKey <> .Key Then Return False
            If pOperatorType <> .OperatorType Then Return False
            If pHasOffset <> .HasOffset Then Return False
            If pSelectionType <> .SelectionType Then Return False
        End With
        Return True
    End Function

    Public Function Clone() As ISelUISelectionItem Implements ISelUISelectionItem.Clone
        ' Passes the same Tag reference, so the clone and the original share one tag object.
        Dim rClone As New SelUISelectionItem(pSelectionType, pKey, pText, pIsExcluded, pOperatorType, pTag)
        Return rClone
    End Function
End Class
