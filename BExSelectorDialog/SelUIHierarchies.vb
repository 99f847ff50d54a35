Option Strict On
Option Explicit On 

Imports dramevel.bi.et.selector.api

'UI Representation of a hierarchy.
Friend Class SelUIHierarchy

  '*******************************************************************************************
  'ListHierarchy represents the flat list in the hierarchy dropdown
  '*******************************************************************************************
  Const gcListHierarchyName As String = "1LIST_HIERARCHY"
  Private mName As String
  Private mVersion As String
  Private mDateTo As Date
  Private mCaption As String
  Private mFullHierarchy As ISelHierarchy
  Private mInfoObject As ISelInfoObject
  '* Not accessible from outside.
  Private Sub New()

  End Sub

  'create an UI representation for pFullHierarchy that belongs to infoobject pInfoObject
  Public Sub New(ByVal pFullHierarchy As ISelHierarchy, ByVal pInfoObject As ISelInfoObject)
    mName = pFullHierarchy.TechName
    mVersion = pFullHierarchy.Version
    mInfoObject = pInfoObject

    ' The caption is computed once here. Later changes to the hierarchy are not reflected in
    ' Caption or ToString.
    Me.mCaption = SelUIUtil.GetVarHierText(SelUIUtil.ToHierarchySelectionValue(pFullHierarchy, pInfoObject))
    Me.mFullHierarchy = pFullHierarchy
  End Sub

  'tech name of the hierarchy
  ReadOnly Property Name() As String
    Get
      Return mName
    End Get
  End Property

  'hierarchy version
  ReadOnly Property Version() As String
    Get
      Return mVersion
    End Get
  End Property

  ReadOnly Property DateToAsString() As String
    Get
      Return mDateTo.ToString
    End Get
  End Property

  'many hierarchies are time-dependent. If so, DateTo contains the date up to which the hierachy has this version
  ReadOnly Property DateTo() As Date
    Get
      Return mDateTo
    End Get
  End Property

  ReadOnly Property Caption() As String
    Get
      Caption = mCaption
    End Get
  End Property

  'public interface to the underlying hierarchy in terms of ISelHierarchy
  ReadOnly Property FullHierarchy() As ISelHierarchy
    Get
      Return mFullHierarchy
    End Get
  End Property

  Shared ReadOnly Property ListHierarchy() As SelUIHierarchy
    Get
      Return mListHierarchy
    End Get
  End Property
  Private Shared mListHierarchy As SelUIHierarchy

  'fill in the fields for a list hierarchy
  Shared Sub New()
    ' The flat-list entry is built through the private constructor, so its Version is Nothing and
    ' its FullHierarchy is Nothing. Check IsFlatList before using FullHierarchy.
    mListHierarchy = New SelUIHierarchy
    mListHierarchy.mName = gcListHierarchyName
    mListHierarchy.mCaption = "( " & SELTexts.FlatList & " )"
  End Sub

  Public Overrides Function ToString() As String
    Return mCaption
  End Function

  Public Function IsFlatList() As Boolean
    ' Reference comparison with the shared instance, so another SelUIHierarchy named
    ' "1LIST_HIERARCHY" is not treated as the flat list.
    Return Me Is ListHierarchy
  End Function

End Class

'List of all hierarchies that exist for an info object. Note that hierarchies can be time-dependent, which is why one hierarchy
'(name/version) can have several entries in the list.
Friend Class SelUIHierarchies
  Inherits CollectionBase

  Public Sub Add(ByVal pHierarchy As SelUIHierarchy)
    List.Add(pHierarchy)
  End Sub

  '1-based property
  Default Public Property Item(ByVal pIndex As Integer) As SelUIHierarchy
    Get
      ' Index 1 is the first entry. Index 0 or Count + 1 falls outside the underlying list and
      ' throws.
      Return CType(List.Item(pIndex - 1), SelUIHierarchy)
    End Get
    Set(ByVal Value As SelUIHierarchy)
      List.Item(pIndex - 1) = Value
    End Set
  End Property


  Public Sub AddListHierarchy()
    ' Each call adds the same shared instance again, so calling it twice lists the flat entry
    ' twice.
    List.Add(SelUIHierarchy.ListHierarchy)
  End Sub

End Class
