' Holds the selection lines of one selection, keyed by characteristic name. Unless the list is
' built as a standard collection, Add and Insert claim a line by setting its SelectionLines
' back-reference, assert that no other collection owns it, and ask the owning selection to
' redisplay. Remove and the Item and IndexOf setters also trigger that redisplay in both modes.
' The overloads that take a QDbCharacteristic map onto the base string-key members through
' Name.Value.
Imports dramevel.bi.et.common.appl
Partial Friend Class QDcSelectionLine
  Inherits QDcCollectionBase
  Public SelectionObjectType As QDeFilterType
  Public Selection As QDbSelection
  ''' <summary>
  ''' When True, Add and Insert skip the ownership check, the back-reference and the refresh. Remove
  ''' still clears the back-reference and refreshes.
  ''' </summary>
  Private mIsStandardCollection As Boolean

  Private Sub Init(ByVal iIsStandardCollection As Boolean)

    mIsStandardCollection = iIsStandardCollection

    Me.IsContainingQueryElements = True
  End Sub
  Public Sub New(ByVal iSelection As QDbSelection, ByVal iSelectionObjectType As QDeFilterType, ByVal iDebugId As String, Optional ByVal iIsStandardCollection As Boolean = False)
    MyBase.New(iDebugId)

    Init(iIsStandardCollection)

    Me.Selection = iSelection
    Me.SelectionObjectType = iSelectionObjectType

  End Sub

  Public Overridable Shadows Function Add(ByVal iValue As QDbSelectionLine) As Integer
    If Not mIsStandardCollection Then
      ' The assert fires only if the line belongs to a different collection. Adding it to the same
      ' collection again passes. In either case the back-reference is then set to this collection.
      If iValue.SelectionLines IsNot Nothing AndAlso iValue.SelectionLines IsNot Me Then
        Log.Debug.Assert(False, QDgGlobal.DisplayClassAndMethod & "- SelectionLine cannot belong to more than one SelectionLines collection!", "")
      End If
      iValue.SelectionLines = Me
      ' The redisplay is requested before the base Add runs.
      RefreshSelection()
    End If
    Return MyBase.Add(iValue)
  End Function

  Public Overridable Overloads Sub Remove(ByVal iValue As QDbSelectionLine)
    MyBase.Remove(iValue)
    ' The back-reference is cleared only after the base removal.
    iValue.SelectionLines = Nothing
    RefreshSelection()
  End Sub

  Public Overridable Overloads Function Contains(ByVal iValue As QDbSelectionLine) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  Public Overridable Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbSelectionLine)
    If Not mIsStandardCollection Then
      ' Performs the same ownership test as Add, written as a single assert with a
      ' non-short-circuit Or.
      Log.Debug.Assert(iValue.SelectionLines Is Nothing Or iValue.SelectionLines Is Me, QDgGlobal.DisplayClassAndMethod & "- SelectionLine cannot belong to more than one SelectionLines collection!", "")
      iValue.SelectionLines = Me
      RefreshSelection()
    End If
    MyBase.Insert(iIndex, iValue)
  End Sub

  Default Public Overridable Shadows Property Item(ByVal iIndex As Integer) As QDbSelectionLine
    Get
      Return DirectCast(MyBase.Item(iIndex), QDbSelectionLine)
    End Get
    Set(ByVal Value As QDbSelectionLine)
      MyBase.Item(iIndex) = Value
      ' A replaced line's back-reference is not updated here; only the redisplay is triggered.
      RefreshSelection()
    End Set
  End Property

  Default Public Overridable Shadows Property Item(ByVal iKey As String) As QDbSelectionLine
    Get
      Return DirectCast(MyBase.Item(iKey), QDbSelectionLine)
    End Get
    Set(ByVal Value As QDbSelectionLine)
      MyBase.Item(iKey) = Value
      RefreshSelection()
    End Set
  End Property

  Public Overridable Shadows Property IndexOf(ByVal iValue As QDbSelectionLine) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
    Set(ByVal Value As Integer)
      MyBase.IndexOf(iValue) = Value
      RefreshSelection()
    End Set
  End Property

  ''' <summary>
  ''' Copies Selection into a local, so the null test and the call use the same reference. With no
  ''' selection, a change causes no redisplay.
  ''' </summary>
  Private Sub RefreshSelection()
    Dim mySelection As QDbSelection = Selection
    If mySelection IsNot Nothing Then
      mySelection.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
    End If
  End Sub

  'jede Selection Line => jede dbCharacteristic nur 1x möglich
  Public Overridable Overloads Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
    ' Resolves to the base collection's string-key Contains, keyed by the characteristic's name
    ' value.
    Return Contains(iCharacteristic.Name.Value)
  End Function

  Default Public Overridable Shadows Property Item(ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
    Get
      Return Item(iCharacteristic.Name.Value)
    End Get
    Set(ByVal Value As QDbSelectionLine)
      Item(iCharacteristic.Name.Value) = Value
    End Set
  End Property

  ''' <summary>
  ''' Goes to the base string-key Remove, so this path neither clears the line's back-reference nor
  ''' calls RefreshSelection.
  ''' </summary>
  Public Overridable Overloads Sub Remove(ByVal iCharacteristic As QDbCharacteristic)
    Remove(iCharacteristic.Name.Value)
  End Sub


  ''' <summary>
  ''' Lines are cleared before the base list empties.
  ''' </summary>
  Public Overrides Sub Clear()
    For Each selectionLine As QDbSelectionLine In Me
      selectionLine.Clear()
    Next

    MyBase.Clear()
  End Sub

  ''' <summary>
  ''' Each line adds its elements into cElements, and iType is handed on unchanged.
  ''' </summary>
  Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
    For Each selectionLine As QDbSelectionLine In Me
      selectionLine.ElementsGet(cElements, iType)
    Next
  End Sub
End Class
