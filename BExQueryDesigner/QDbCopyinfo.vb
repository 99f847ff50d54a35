' Holds the state of one copy operation: a hashtable keyed by source elements, whose values are
' keys of their copies, plus the query and flags for what to copy. IsCopyMode and the indexer
' report whether copying is active and whether an element takes part. Invert builds the reverse
' mapping by resolving each stored key through the global element registry.
Partial Friend Class QDbCopyInfo

#Region "Fields"

  Public CopyHash As Hashtable
  Public IsToUndo As Boolean
  Public Query As QDbQuery
  Public CopyWithCells As Boolean = True
  Public CopyWithAttributes As Boolean = True

#End Region

#Region "Public Constructors"

  Public Sub New(ByVal iCopyHash As Hashtable)
    CopyHash = iCopyHash
  End Sub

#End Region

#Region "Public Properties"

  Public ReadOnly Property IsCopyMode() As Boolean
    Get
      Return Not CopyHash Is Nothing AndAlso CopyHash.Count > 0
    End Get
  End Property

  Default Public ReadOnly Property IsCopying(ByVal iElement As QDbElement) As Boolean
    Get
      Return Not CopyHash Is Nothing AndAlso CopyHash.Contains(iElement)
    End Get
  End Property

#End Region

#Region "Public Sub"

  Public Sub Clear()
    CopyHash = Nothing
  End Sub


#End Region

#Region "Changed during last refinement"

  ''' <summary>
  ''' Pairs whose key is not an element, or whose stored key no longer resolves in the registry, are
  ''' skipped rather than added as empty entries.
  ''' </summary>
  Public Function Invert() As QDbCopyInfo
    'Get QDbCopyInfo with inverted mapping
    Dim cOther As New QDbCopyInfo(New Hashtable)
    Dim de As DictionaryEntry
    Dim aEleKey As QDbElement
    Dim aEleValue As QDbElement

    cOther.Query = Query
    cOther.IsToUndo = Me.IsToUndo
    For Each de In CopyHash
      aEleKey = CType(de.Key, QDbElement)
      aEleValue = CType(QDgGlobal.Elements(de.Value.ToString), QDbElement)
      If Not aEleKey Is Nothing AndAlso Not aEleValue Is Nothing Then _
           cOther.CopyHash.Add(aEleValue, aEleKey.Key)
    Next de
    Return cOther

  End Function

#End Region

End Class
