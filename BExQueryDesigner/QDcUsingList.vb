' Lists the elements a parent element uses, or, when flagged as where-used, the elements that use
' it. Add, Insert, Remove and Clear throw ReadOnlyException unless IsReadOnly was set to False
' just before the call. Each of these relocks the list before changing it, so one unlock admits
' one change. When a member disposes and the base handler drops it, the handler keeps the two
' lists in step: it removes the parent from the opposite list on that element, unlocking that list
' first.
Imports dramevel.bi.et.common.appl
Friend Class QDcUsingList
  Inherits QDcElement

  ''' <summary>
  ''' Starts locked, so the list can change only after an explicit unlock.
  ''' </summary>
  Private mIsReadOnly As Boolean = True
  Private ReadOnly mParentElement As QDbElement
  Private ReadOnly mIsWhereUsed As Boolean

  Public Sub New(ByVal iParentElement As QDbElement, ByVal iIsWhereUsed As Boolean, ByVal iDebugId As String)
    'Memberübergabe
    MyBase.New(iDebugId & "-Element(" & iParentElement.Uid & ")")
    mParentElement = iParentElement
    mIsWhereUsed = iIsWhereUsed
  End Sub

  Protected Overrides Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs)
    ' Membership is captured before the base handler runs. Comparing it with membership afterwards
    ' shows whether this disposal actually removed the sender.
    Dim containsIsDisposing = Me.Contains(iSender)

    MyBase.IsDisposingHandler(iSender, iEventArgs)

    If containsIsDisposing AndAlso Not Me.Contains(iSender) Then
      'using List enthält Element nicht mehr => WhereUsed mitziehen
      Dim myElement As QDbElement = DirectCast(iSender, QDbElement)
      ' For a using list, the parent is told through OnElementRemove and is then taken out of the
      ' element's WhereUsed. For a where-used list, the parent is taken out of the element's
      ' Using. Each Remove is preceded by an unlock because it would otherwise throw.
      If Not mIsWhereUsed Then
        'using manipuliert
        'ggf. WhereUsed entfernen
        'using-Property im Element kann vom Anwender direkt verändert werden
        mParentElement.OnElementRemove(New QDaElementEventArgs(myElement))
        If myElement.WhereUsed.Contains(mParentElement) Then
          myElement.WhereUsed.IsReadOnly = False
          'Parent-Element löschen
          myElement.WhereUsed.Remove(mParentElement)
        End If
      Else
        'analog - whereUsed manipuliert und using ggf. aufräumen
        If myElement.Using.Contains(mParentElement) Then
          'Parent-Element löschen
          myElement.Using.IsReadOnly = False
          myElement.Using.Remove(mParentElement)
        End If
      End If

    End If
  End Sub
  Public Overrides Function Add(ByVal iValue As QDbElement, Optional ByVal iWithDuplicates As Boolean = False) As Integer
    If mIsReadOnly Then
      Throw New System.Data.ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingAdd or QDbElement.WhereUsedAdd instead!")
    End If
    'Attention RecursionError: 
    'don´t set IsReadOnly to true outside of this method, which will not be passed any more
    mIsReadOnly = True
    ' The lock is restored before the base call, so a nested call into this list during MyBase.Add
    ' meets the check again and cannot reuse the same unlock.
    Return MyBase.Add(iValue, iWithDuplicates)
  End Function
  Public Overrides Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbElement)

    If mIsReadOnly Then
      Throw New System.Data.ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingAdd instead!")
    End If
    ' Relocks before inserting, as Add does.
    mIsReadOnly = True

    MyBase.Insert(iIndex, iValue)
  End Sub
  Public Overrides Sub Remove(ByVal iValue As QDbElement)
    If mIsReadOnly Then
      Throw New System.Data.ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingRemove instead!")
    End If
    ' Relocks before removing, as Add does.
    mIsReadOnly = True

    MyBase.Remove(iValue)
  End Sub

  Public Overrides Sub Clear()
    If mIsReadOnly Then
      Throw New System.Data.ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingClear instead!")
    End If
    ' Relocks before the base Clear, as Add does.
    mIsReadOnly = True

    MyBase.Clear()
  End Sub

  ''' <summary>
  ''' Setting False permits exactly one of the guarded changes. Setting True locks again without
  ''' changing the list.
  ''' </summary>
  Public Property IsReadOnly() As Boolean
    Get
      Return mIsReadOnly
    End Get
    Set(ByVal Value As Boolean)
      mIsReadOnly = Value
    End Set
  End Property

  Public Function Clone() As QDcUsingList
    ' The clone shares the same parent element and where-used flag.
    Clone = New QDcUsingList(mParentElement, mIsWhereUsed, "QDcUsingList::Clone")

    For Each usedElement As QDbElement In Me
      ' Unlocks again for every element, because each Add relocks. Elements are added with
      ' iWithDuplicates set to False.
      Clone.IsReadOnly = False
      Clone.Add(usedElement, False)
    Next

  End Function

  Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    'verwendete Merkmale evtl noch nicht angezeigt
    'haben aber immer Dummy auf parent
    'Nicht als Zeile noch mal anzeigen
    Dim toDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Display

    ' The base header is built only when the parent is not among the context's skipped elements.
    ' Otherwise the method returns Display without calling the base.
    If Not iDisplayContext.SkipElements(True).Contains(mParentElement) Then
      toDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
    End If

    Return toDisplayResult
  End Function

End Class
