#Region " Imports "

Imports dramevel.bi.et.Communication.RZX0

#End Region  ' Imports 


''' <summary>
''' Selects information of an InfoObject.
''' </summary>
''' <remarks>
''' </remarks>
Friend Class QDbFilter
  Inherits QDbGroup
  Public Shared ReadOnly Empty As QDbFilter

#Region " constructor "

  Shared Sub New()
    ' Empty is built with the private parameterless constructor, which skips Init. It therefore
    ' has no areas and only carries the placeholder text and area type. Load uses it as the
    ' LoadCheck template.
    Empty = New QDbFilter
    Empty.Text.Value = QDgGlobal.TextPool("ZZU", "<New filter>")
    Empty.AreaType = QDeAreaType.Filter
  End Sub


  Public Overrides Function EmptyInstance() As QDbElement
    Return QDbFilter.Empty
  End Function


  Private Sub ElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)
    Dim lElement As QDbElement

    lElement = iEventArgs.Element
    If QDgGlobal.AreaChecks.AreaIsFilter(iSender.AreaType) Then
      Dim lDrilldown As QDbDrilldown
      Dim targetDrilldown As QDbDrilldown

      ' Events from filter areas are expected to carry drilldowns; CType throws for any other
      ' element.
      lDrilldown = CType(lElement, QDbDrilldown)
      targetDrilldown = CreateDrilldown(lDrilldown.Characteristic, iSender.AreaType)
      If iSender.AreaType = QDeAreaType.FilterSpace Then
        FilterSpace.UsingAdd(targetDrilldown)

      ElseIf iSender.AreaType = QDeAreaType.FilterState Then
        FilterState.UsingAdd(targetDrilldown)
      End If

      ' Links the local drilldown to the sub-filter's drilldown, so its properties are taken
      ' from there.
      targetDrilldown.PropertyProvider = lDrilldown

    ElseIf QDgGlobal.AreaChecks.AreaIsSheet(iSender.AreaType) Then
      'If this is a structure, only account it if we are working with an apollo beta version
      If Not TypeOf lElement Is QDbStructure OrElse QDgCapabilities.IsFilterWithSortInfo Then
        'to avoid infinite recursion with Async/Sync (restrictions get copied from the sheet!) 
        'only add if element is not already contained
        If Not Me.FilterState.UsingContains(lElement) Then
          ' Sheet restrictions get copied back into the sheet, which raises ElementAdd again.
          ' This contains check is what stops that loop.
          FilterState.UsingAdd(lElement)
        End If 'If Not Me.FilterState
      End If
    End If

  End Sub

  Private Sub ElementRemoveHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)

    Dim lElement As QDbElement
    Dim lSheet As QDbSheet = Nothing

    lElement = iEventArgs.Element
    If QDgGlobal.AreaChecks.AreaIsFilter(iSender.AreaType) Then
      Dim lDrilldown As QDbDrilldown
      Dim targetDrilldown As QDbDrilldown
      lDrilldown = CType(lElement, QDbDrilldown)
      targetDrilldown = CreateDrilldown(lDrilldown.Characteristic, _
                                        iSender.AreaType)
      targetDrilldown.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)

    ElseIf QDgGlobal.AreaChecks.AreaIsSheet(iSender.AreaType) Then
      'If this is a structure, only remove it if we are working with an apollo beta version
      If Not TypeOf lElement Is QDbStructure OrElse QDgCapabilities.IsFilterWithSortInfo Then
        'to avoid infinite recursion with Async/Sync (restrictions get copied from the sheet!) 
        'only remove if element is contained in filter restrictions
        If TypeOf iSender Is QDbAreaAggregated Then
          lSheet = CType(iSender, QDbAreaAggregated).ParentSheet
        ElseIf TypeOf iSender Is QDbAreaRowsCols Then
          lSheet = CType(iSender, QDbAreaRowsCols).ParentSheet
        End If

        ' The element stays if the sheet still uses it through another area. If the sender is
        ' neither an aggregated nor a rows/columns area, lSheet stays Nothing and nothing is
        ' removed.
        If Not lSheet Is Nothing AndAlso _
          Not lSheet.UsingContains(lElement) AndAlso _
          Me.FilterState.UsingContains(lElement) Then
          Me.FilterState.UsingRemove(lElement)
        End If
      End If
    End If
  End Sub


  Private Sub Init()
    pElementType = QDeElementType.Filter
    pElementSubType = QDeElementType.Filter
    pRequiredTables = dramevel.bi.et.Communication.IRZX0.QueryTableName.ELTDIR
    AreaType = QDeAreaType.Filter
    ' The two areas are added through this class's UsingAdd. SubFilter is still Nothing here, so
    ' they are always added, and they are not filters, so AddFilter is not triggered.
    mRelatedGroups = New QDcElement("QDbFilter::RelatedGroups")
    mFilterSpace = New QDbAreaFilterSpace(Me)
    mFilterState = New QDbAreaFilterState(Me)
    UsingAdd(mFilterSpace)
    UsingAdd(mFilterState)
  End Sub


  '' empty selection constructor, just for using as carrier of empty attributes and empty texts
  Private Sub New()
  End Sub


  Private Sub New(ByVal iUid As String)
    MyBase.New(iUid)
    Init()
  End Sub


  ''' <summary>
  ''' Returns the element already registered under iUid, and creates a new filter only when none
  ''' exists. A uid held by another element type throws instead of replacing it.
  ''' </summary>
  Friend Shared Function Create(ByVal iUid As String) As QDbFilter
    Dim lElement As QDbElement

    lElement = QDgGlobal.Elements(iUid)
    If lElement Is Nothing Then
      lElement = New QDbFilter(iUid)
    ElseIf Not TypeOf lElement Is QDbFilter Then
      Dim lMessage As String = "Element {0} ({1}) is of type {2}, requested type is {3}."
      Dim lException As QDxElementException
      lException = New QDxElementException(String.Format(lMessage, _
                                                         lElement.Text.Value, _
                                                         lElement.Uid, _
                                                         lElement.GetType().Name, _
                                                         "QDbSelectionObject"))
      lException.Uid = lElement.Uid
      Throw lException
    End If

    Return CType(lElement, QDbFilter)
  End Function

#End Region ' constructor

#Region " properties "

#Region " persistent "

  ' attributes, texts and other elements, in addition to those inherited

  Public Overrides ReadOnly Property VersionMax() As Integer
    '- here we use the characteristic that version is increased  
    '  when new selection option comes out
    '  gets array of choice, see VersionToSave
    Get
      ' Fixed maximum; VersionToSave computes the version actually written.
      Return 103
    End Get
  End Property


  ''' <summary>
  ''' Result is the largest of: the base version, the capability floor, every non-variable
  ''' drilldown in both areas, and 110 for sorted display. Example: base 95 under ApolloBeta gives
  ''' 101; a drilldown at 104 raises it to 104; sorted display in either area then gives 110.
  ''' </summary>
  Public Overrides ReadOnly Property VersionToSave() As Integer
    Get
      Dim lVersion As Integer
      Dim lElement As QDbElement
      Dim lDrilldown As QDbDrilldown

      lVersion = MyBase.VersionToSave

      If QDgCapabilities.IsApolloBeta() Then
        'Set the lowest version for Filters to Xpress Version
        lVersion = Math.Max(lVersion, 101)
      ElseIf QDgCapabilities.IsPreApollo() Then
        'Set the lowest version for Filters to FL Version
        lVersion = Math.Max(lVersion, 15)
      End If

      ' IsEmpty is not set yet
      Call QDgCapabilities.IsEmptyFlag()

      lElement = Nothing
      lDrilldown = Nothing
      'Variables will appear in filters only if Start/Navigation V2
      For Each lElement In Me.FilterState.Using

        If TypeOf lElement Is QDbDrilldown AndAlso _
           Not TypeOf lElement Is QDbVariable Then
          lDrilldown = CType(lElement, QDbDrilldown)
          lVersion = Math.Max(lVersion, lDrilldown.VersionToSave)
        End If

      Next

      lDrilldown = Nothing
      'Variables will appear in filters only if Start/Navigation V2
      For Each lElement In Me.FilterSpace.Using

        If TypeOf lElement Is QDbDrilldown AndAlso _
           Not TypeOf lElement Is QDbVariable Then

          lDrilldown = CType(lElement, QDbDrilldown)
          lVersion = Math.Max(lVersion, lDrilldown.VersionToSave)
        End If

      Next

      'set the hier flags if needed
      If QDgCapabilities.IsFilterWithSortInfo AndAlso Not Me.Reusable Then
        If mFilterSpace.SortedDisplay.ValueResolved OrElse _
         mFilterState.SortedDisplay.ValueResolved Then
          ' Sort flags only count for local filters, and only when the capability is present.
          lVersion = Math.Max(lVersion, 110)
        End If
      End If

      Return lVersion
    End Get
  End Property


  Public ReadOnly Property SubFilter() As QDbFilter
    Get
      Return mSubFilter
    End Get
  End Property


  Public ReadOnly Property WithSubFilter() As Boolean
    Get
      Return Not (SubFilter Is Nothing)
    End Get
  End Property


  Public Overrides ReadOnly Property IsInitial() As Boolean
    Get

      Dim lIsInitial As Boolean = True
      Dim lElement As QDbElement

      ' Only areas decide the result; other used elements such as a sub-filter are ignored. The
      ' loop stops at the first non-initial area, and an empty Using counts as initial.
      For Each lElement In Me.Using
        If TypeOf lElement Is QDbArea Then
          lIsInitial = lElement.IsInitial
        End If

        If Not lIsInitial Then Exit For

      Next 'lElement

      Return lIsInitial

    End Get
  End Property


  Public Overrides ReadOnly Property IsPrivate() As Boolean
    Get
      If QDgCapabilities.IsPreApollo Then
        'Variables can be used by global filters. We want to close global filters, that use variables which were opened internally only
        Return True
      Else
        Return False
      End If
    End Get
  End Property


#End Region ' persistent

#Region " structure "

#Region " areas "

  Private mFilterSpace As QDbAreaFilterSpace
  Private mFilterState As QDbAreaFilterState
  '!!!Here you must declare the rest of the areas you may desire to add to this object!!!

  Public ReadOnly Property FilterSpace() As QDbAreaFilterSpace
    Get
      Return mFilterSpace
    End Get
  End Property


  Public ReadOnly Property FilterState() As QDbAreaFilterState
    Get
      Return mFilterState
    End Get
  End Property


#End Region ' areas

  Public ReadOnly Property IsFilterStateRestricted() As Boolean
    Get
      Dim result As Boolean

      ' True at the first restricted selection in the filter state; False when the state is
      ' empty.
      For Each element As QDbElement In FilterState.Using
        If TypeOf element Is QDbSelection _
          AndAlso CType(element, QDbSelection).IsSelectionStateRestricted Then
          result = True
          Exit For
        End If
      Next

      Return result
    End Get
  End Property


#End Region '


#End Region ' properties

#Region " methods "

  Public Shared Function Load(ByVal iName As String _
                              ) As QDbFilter

    Dim lElement As QDbElement
    Dim lFilter As QDbFilter

    lFilter = Nothing

    lElement = QDbElement.Load(QDeElementType.Filter, iName, _
                      "", "")

    ' Returns Nothing when the loaded element fails LoadCheck against Empty.
    If QDbElement.LoadCheck(lElement, QDbFilter.Empty) Then
      lFilter = CType(lElement, QDbFilter)
    End If

    Return lFilter

  End Function


  ''' <summary>
  ''' This function loads all saved selection object for one InfoProvider.
  ''' And generates a QDbSelectionObject's from the data returned from the LoadAllFilters Function.
  ''' </summary>
  ''' <param name="iInfoProvider"></param>
  ''' <param name="iSelectionObjectType"></param>
  ''' <returns></returns>
  '''
  ''' <remarks>
  '''   Generate type of requred selection object from the response 
  '''   contained in IT_COMP_ALL table returned from the loadAll method.
  ''' </remarks>
  Friend Shared Function Load( _
      ByVal iInfoProvider As QDbInfoProvider, _
      ByVal iSelectionObjectType As QDeInfoObjectType) As QDcElement

    Dim lException As Global.SAP.Connector.RfcException

    Dim lIsCurr As Boolean
    Dim lIT_COMP_ALL As Hashtable = Nothing

    Dim lElement As QDbElement
    Dim lElements As QDcElement

    Dim lLoadingResults As QDcElement

    Dim lReturn As Integer

    Dim lObjType As String

    ' The result is never Nothing. On a server error it comes back as an empty collection.
    lLoadingResults = New QDcElement("QDbSelectionObject::Load")

    ' we should load all filters irrespective of the data target 
    Select Case iSelectionObjectType
      Case QDeInfoObjectType.FilterRecent
        ' "R" asks for recent filters; every other type passes a blank object type.
        lObjType = "R"

      Case Else
        lObjType = " "
    End Select

    '  Raise an event before calling function "rszxcomponentGet".
    QDgDebug.WriteTime(QDgGlobal.DisplayClassAndMethod & _
                           "- FunctionModule ComponentGet")
    ' Catch lException reuses this local, so it must start as Nothing; after a successful call
    ' GetServerError then receives no exception, and after a failure it receives the caught one.
    lException = Nothing

    Try
      With dramevel.bi.et.Communication.CommunicationFactory.RZX0
        .rszxComponentGet(Nothing, _
                          Nothing, _
                          Nothing, _
                          True, _
                          QDgEnum.ToAbap(QDeElementType.Filter), _
                          iInfoProvider.Name.Value, _
                          Nothing, _
                          lObjType, _
                          Nothing, _
                          lIsCurr, _
                          lIT_COMP_ALL, _
                          lReturn, _
                          "")
      End With
    Catch lException
      ' A thrown RFC exception leaves no return code from the backend, so a nonzero code is
      ' forced here and GetServerError sees the failure.
      lReturn = dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall

    End Try

    If QDbMessageManager.GetServerError(lReturn, lException, 1, "") Then

      'raise an event after function call "rszxcomponentGet" for "End Time".
      QDgDebug.WriteTime()

      lElements = QDbElement.CreateElements(lIT_COMP_ALL, Nothing)

      ' Only filters are kept; the temporary collection and its other elements are disposed.
      For Each lElement In lElements
        If TypeOf lElement Is QDbFilter Then

          lLoadingResults.Add(lElement, False)

        End If
      Next lElement

      lElements.Dispose()
    End If

    Return lLoadingResults

  End Function


  Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement

    Load = QDbFilter.Load(iInfoProvider, QDeInfoObjectType.Nil)

  End Function


  '''the selection space area appears open after loading
  'Overridable for customer specific fields. Needed to prevent infinite custom filter enhancements
  Friend Overrides Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF _
                        , ByVal iElements As QDcElement _
                        )

    Dim lElement As QDbElement

    lElement = iElements.Item(isEltXRef.TELTUID)

    ' A nested filter goes through UsingAdd and so becomes the sub-filter. Structures are
    ' skipped. Everything else is handed to both areas.
    If TypeOf lElement Is QDbFilter Then

      Me.UsingAdd(lElement)

    ElseIf Not TypeOf lElement Is QDbStructure Then
      ' transfer non-area related information to the filter space
      mFilterSpace.FromTable(isEltXRef, iElements)
      ' ... and to the filter state
      mFilterState.FromTable(isEltXRef, iElements)

    End If


  End Sub


  '''Resolve the display options that are affect the filter area as a whole
  Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP _
                       , ByVal iElements As QDcElement _
                       )
    If QDgCapabilities.IsFilterWithSortInfo Then
      'deserialize, set the hier display options to the areas
      mFilterSpace.SortedDisplay.AbapValue = isEltProp.HIERROWS
      mFilterState.SortedDisplay.AbapValue = isEltProp.HIERCOLS
    End If
  End Sub


  '''assign the areas appropriately
  ''' <remarks>
  ''' Added for OLAP-274
  ''' </remarks>
  Friend Overrides Sub FromTableFlatPosn(ByVal isEltXRef As RSZ_X_ELTXREF _
                            , ByVal iElements As QDcElement _
                            )
    Dim lElementPosition As Integer
    Dim lElement As QDbElement = Nothing

    ' FLAT_POSN is 1-based, while UsingIndexOf is 0-based. Example: 3 gives index 2. Zero or
    ' negative positions leave the order unchanged.
    lElementPosition = CInt(isEltXRef.FLAT_POSN)
    If lElementPosition > 0 Then
      QDbElement.ElementLookup(isEltXRef.TELTUID, lElement, iElements)
      mFilterState.UsingIndexOf(lElement) = Math.Max(0, lElementPosition - 1)
    End If

  End Sub


  Public Overloads Function Save(Optional ByVal iRole As String = Nothing _
                       , Optional ByVal iNode As String = "0000000000" _
                       ) As Boolean

    Return Me.Save(iRole, iNode, Nothing)
  End Function


  ' custom code for the table needs to be implemented in this function for the customer specific fields
  Protected Overloads Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR _
                                   , ByVal iToTableInfo As QDbCopyInfo _
                                   ) As Boolean

    ' Outside ApolloBeta and copy mode nothing is written and False is returned; the base is
    ' never called.
    Return ((QDgCapabilities.IsApolloBeta() OrElse iToTableInfo.IsCopyMode) AndAlso _
                                       MyBase.ToTable(isEltDir, iToTableInfo))

  End Function


  ' custom code for the table needs to be implemented in this function for the customer specific fields
  Protected Overloads Overrides Function ToTable(ByVal itEltXRef As RSZ_X_ELTXREFTable _
                                   , ByVal iToTableInfo As QDbCopyInfo _
                                   ) As Boolean

    Return ((QDgCapabilities.IsApolloBeta() OrElse iToTableInfo.IsCopyMode) AndAlso _
                                       MyBase.ToTable(itEltXRef, iToTableInfo))

  End Function


  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement _
                                   , ByRef cPosition As Integer _
                                   , ByVal itEltXRef As RSZ_X_ELTXREFTable _
                                   , ByVal iToTableInfo As QDbCopyInfo _
                                   ) As Boolean
    ' save in filters (for better comparison with SAP 2.0) all selection lines in the order:
    ' 1. Values list
    ' 2. Formula variables

    Dim lElement As QDbElement

    ' Outside ApolloBeta and copy mode each used element is written through the per-element
    ' overload, in Using order. The result is then True whatever those calls return.
    If (QDgCapabilities.IsApolloBeta() OrElse iToTableInfo.IsCopyMode) Then
      Return MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)
    Else
      For Each lElement In Me.Using
        ToTable(iSource, lElement, _
          cPosition, itEltXRef, iToTableInfo)
      Next lElement
    End If
    Return True
  End Function


  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement _
                                   , ByVal isEltXRef As RSZ_X_ELTXREF _
                                   , ByVal iToTableInfo As QDbCopyInfo _
                                   ) As Boolean

    Return ((QDgCapabilities.IsApolloBeta() OrElse iToTableInfo.IsCopyMode) AndAlso _
                                       MyBase.ToTable(iSource, isEltXRef, iToTableInfo))

  End Function

  ' custom code for the table needs to be implemented in this function for the customer specific fields
  Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP _
                                   , ByVal iToTableInfo As QDbCopyInfo _
                                   ) As Boolean
    Dim lOK As Boolean

    ' transfer the display options that affect the filter area as a whole

    If (QDgCapabilities.IsApolloBeta() OrElse iToTableInfo.IsCopyMode) Then
      ' The sort flags are written after the base so its values for these fields are
      ' overwritten.
      lOK = MyBase.ToTable(isEltProp, iToTableInfo)

      If QDgCapabilities.IsFilterWithSortInfo Then
        'serialize
        isEltProp.HIERROWS = mFilterSpace.SortedDisplay.AbapValue
        isEltProp.HIERCOLS = mFilterState.SortedDisplay.AbapValue
      End If

      Return lOK

    Else
      Return False
    End If


  End Function


  Public Overrides Function ToDisplayHeader(ByVal cView As QDai.IQDView _
                                            , ByVal iDisplayContext As QDbDisplayContext _
                                            ) As QDeToDisplayResult

    Dim lAreaType As QDeAreaType

    lAreaType = iDisplayContext.AreaType

    ' A local filter always shows its header in filter areas; reusable filters and other areas
    ' fall back to the base.
    If Not Reusable AndAlso _
      QDgGlobal.AreaChecks.AreaIsFilter(lAreaType) Then

      Return QDeToDisplayResult.Display

    Else

      Return MyBase.ToDisplayHeader(cView, iDisplayContext)

    End If

  End Function


  '''check if the filter area should be displayed at all (unused)
  ''' <remarks>
  ''' using the version number for filters on short term, because we can not
  ''' assign a new version number at this point
  ''' </remarks>
  Public Overrides Function ToDisplayDetail(ByVal cView As QDai.IQDView _
                                            , ByVal iDisplayContext As QDbDisplayContext _
                                            ) As QDeToDisplayResult

    Dim lAreaType As QDeAreaType
    Dim lHandled As Boolean
    Dim lReturn As QDeToDisplayResult

    lAreaType = iDisplayContext.AreaType

    lHandled = True

    ' A local filter lets the matching area render itself. A reusable filter instead marks the
    ' matching area with True and the other with False, then renders through the base.
    If Not Reusable Then

      If lAreaType = QDeAreaType.FilterSpace Then

        lReturn = CType(FilterSpace, QDai.IQDDisplayable).ToDisplay(cView, iDisplayContext)
        lHandled = False

      ElseIf lAreaType = QDeAreaType.FilterState Then

        lReturn = CType(FilterState, QDai.IQDDisplayable).ToDisplay(cView, iDisplayContext)
        lHandled = False

      End If

    Else

      If lAreaType = QDeAreaType.FilterSpace Then
        iDisplayContext.SkipElementAdd(FilterSpace, True)
        iDisplayContext.SkipElementAdd(FilterState, False)

      ElseIf lAreaType = QDeAreaType.FilterState Then
        iDisplayContext.SkipElementAdd(FilterState, True)
        iDisplayContext.SkipElementAdd(FilterSpace, False)

      ElseIf QDgGlobal.AreaChecks.AreaIsInfoProvider(lAreaType) Then

        ' Reusable filters in an InfoProvider area are displayed without the base logic.
        lHandled = False
        lReturn = QDeToDisplayResult.Display

      End If

    End If

    If lHandled Then
      lReturn = MyBase.ToDisplayDetail(cView, iDisplayContext)
    End If

    Return lReturn
  End Function


#End Region ' methods

#Region " interface IQDDescriptable implementation "

  ''' <summary>
  ''' 
  ''' </summary>
  ''' <param name="iDescriptionType"></param>
  ''' <value>
  ''' the description for an Element as useful in the GUI
  ''' </value>
  ''' <returns>
  ''' </returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String

    Get
      Select Case iDescriptionType

        Case QDeDescriptionType.ObjectName
          Return QDgGlobal.TextPool("159", "Selection object")

        Case QDeDescriptionType.SaveCommandText
          Return QDgGlobal.TextPool("ZVT", "Save filter")

        Case QDeDescriptionType.SaveAsCommandText
          Return QDgGlobal.TextPool("ZVF", "Save filter as...")

        Case Else
          Return MyBase.Description(iDescriptionType)

      End Select
    End Get

  End Property

  Public Overrides ReadOnly Property IconId() As Integer
    Get
      If Me.Reusable Then
        Return QDgConstants.IconId.SelectionObjectShared
      Else
        Return QDgConstants.IconId.SelectionObjectLocal
      End If
    End Get
  End Property

#End Region ' interface IQDDescriptable implementation

#Region " interface IQDCommandable implementation "

  ''' <summary>
  ''' Only the filter space decides the key-figure state; the filter state is not consulted.
  ''' </summary>
  Public Overrides ReadOnly Property IsKeyfigure() As Boolean
    Get
      Return FilterSpace.IsKeyfigure
    End Get
  End Property


  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                            ByVal iCommandContext As QDbCommandContext, _
                            ByRef cResult As QDeCommandAllowed)

    Dim lIsInfoProvider As Boolean
    Dim lIsSwitchedOn As Boolean
    Dim lParent As QDbElement

    lIsInfoProvider = QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)
    ' Saving is off in an InfoProvider area, for an initial filter, for one with a sub-filter,
    ' or when the space holds key figures.
    lIsSwitchedOn = Not (lIsInfoProvider OrElse Me.IsInitial OrElse _
                         Me.WithSubFilter OrElse Me.IsKeyfigure)

    Select Case iCommand.Name

      Case "Copy"
        ' Copy is only offered from the InfoProvider area.
        Me.ToCommandAllowed(lIsInfoProvider, cResult)

      Case "SaveElement"
        Me.ToCommandAllowed(Me.IsChangeGranted AndAlso lIsSwitchedOn, cResult)

      Case "SaveAsElement"
        Me.ToCommandAllowed(lIsSwitchedOn, cResult)

      Case "Dereference"
        Me.ToCommandAllowed(Me.Reusable, cResult)

      Case Else
        ' An area query is answered by the parent query. If there is none, the result stays Nil.
        If cResult = QDeCommandAllowed.AskArea Then
          cResult = QDeCommandAllowed.Nil
          lParent = Me.Parent(QDeElementType.Query)
          If Not lParent Is Nothing Then
            lParent.CommandAllowed(iCommand, iCommandContext, cResult)
          End If
        End If


    End Select

    ' The base runs last on every command, so it can still change what was set above.
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

  End Sub

#End Region  ' interface IQDCommandable

#Region " interface IQDDataTransferable implementation "

  Public Overrides Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
    ' Raises the <see cref="IQDDisplayable.RedisplayNecessary"/> event
    ' with information about the changed area as a set of flags.

    MyBase.OnRedisplayNecessary(iEventArgs)

    ' The comparison is by reference, so only the shared TextOnly instance skips the area
    ' updates.
    If iEventArgs IsNot QDaChangeDetailEventArgs.TextOnly Then
      ' anything but a text change in the filter overall always causes
      ' a reevaluation of the areas:
      ' the summed attributes must be checked,
      ' the drilldown and summarization level must be set
      ' the areas must be checked for validity

      ' ... this is done by each of the areas
      FilterSpace.OnRedisplayNecessary(iEventArgs)
      FilterState.OnRedisplayNecessary(iEventArgs)
    End If

  End Sub

#End Region ' interface QDDataTransferable

#Region " Paste "

  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

    Dim lResult As QDeRelativePositions

    lResult = QDeRelativePositions.Nil

    ' Paste needs change access, a source that is not a filter and an InfoProvider source;
    ' anything else returns Nil.
    If AccessAchieved() >= QDeAccess.Change AndAlso Not cPasteInfo.SourceIsFilter Then

      ' Filter spaces and filter state do not depend on
      ' each other any more
      Select Case cPasteInfo.SourceAreaType
        Case QDeAreaType.InfoProvider
          Select Case cPasteInfo.TargetAreaType
            Case QDeAreaType.FilterSpace
              lResult = FilterSpace.PasteAllowed(cPasteInfo)
            Case QDeAreaType.FilterState
              lResult = FilterState.PasteAllowed(cPasteInfo)
          End Select

      End Select
    End If

    Return lResult

  End Function


  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo _
                                  , ByVal iRelativePosition As QDeRelativePositions _
                                  , ByRef eUndoBuffer As QDbUndoRedoBuffer _
                                  ) As Boolean

    Dim lTarget As QDbArea = Nothing

    ' Filter spaces and filter state do not depend on
    ' each other any more
    Select Case iPasteInfo.TargetAreaType
      Case QDeAreaType.FilterSpace
        lTarget = FilterSpace
      Case QDeAreaType.FilterState
        lTarget = FilterState
    End Select

    Paste = lTarget.Paste(iPasteInfo, iRelativePosition, _
                          eUndoBuffer)

  End Function

#End Region ' Paste

#Region " communication between filters and areas "

  ''' <summary>
  ''' Space events are only handled with sort info. UnregisterFilter checks the same capability
  ''' and must stay in step with it, or handlers stay attached.
  ''' </summary>
  Public Sub RegisterFilter(ByVal iFilter As QDbFilter)

    ' Filter spaces and filter state do not depend on
    ' each other any more
    AddHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
    AddHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler

    If QDgCapabilities.IsFilterWithSortInfo Then
      AddHandler iFilter.FilterSpace.ElementAdd, AddressOf ElementAddHandler
      AddHandler iFilter.FilterSpace.ElementRemove, AddressOf ElementRemoveHandler
    End If
  End Sub


  Public Sub UnregisterFilter(ByVal iFilter As QDbFilter)

    ' Filter spaces and filter state do not depend on
    ' each other any more
    RemoveHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
    RemoveHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler

    If QDgCapabilities.IsFilterWithSortInfo Then
      RemoveHandler iFilter.FilterSpace.ElementAdd, AddressOf ElementAddHandler
      RemoveHandler iFilter.FilterSpace.ElementRemove, AddressOf ElementRemoveHandler
    End If
  End Sub


  ''' <summary>
  ''' Each handler added here is removed in UnregisterSheet, and the sheet is tracked in
  ''' RelatedGroups.
  ''' </summary>
  Public Sub RegisterSheet(ByVal iSheet As QDbSheet)

    AddHandler iSheet.Aggregated.ElementAdd, AddressOf ElementAddHandler
    AddHandler iSheet.Aggregated.ElementRemove, AddressOf ElementRemoveHandler
    AddHandler iSheet.Rows.ElementAdd, AddressOf ElementAddHandler
    AddHandler iSheet.Rows.ElementRemove, AddressOf ElementRemoveHandler
    AddHandler iSheet.Columns.ElementAdd, AddressOf ElementAddHandler
    AddHandler iSheet.Columns.ElementRemove, AddressOf ElementRemoveHandler

    RelatedGroups.Add(iSheet, False)

  End Sub


  Public Sub UnregisterSheet(ByVal iSheet As QDbSheet)

    RemoveHandler iSheet.Aggregated.ElementAdd, AddressOf ElementAddHandler
    RemoveHandler iSheet.Aggregated.ElementRemove, AddressOf ElementRemoveHandler
    RemoveHandler iSheet.Rows.ElementAdd, AddressOf ElementAddHandler
    RemoveHandler iSheet.Rows.ElementRemove, AddressOf ElementRemoveHandler
    RemoveHandler iSheet.Columns.ElementAdd, AddressOf ElementAddHandler
    RemoveHandler iSheet.Columns.ElementRemove, AddressOf ElementRemoveHandler

    RelatedGroups.Remove(iSheet)

  End Sub


  Public Overrides Function RelatedGroups() As QDcElement
    Return mRelatedGroups
  End Function


#End Region ' communication between filters and areas

  Public Overloads Overrides Sub Clear()

    mFilterSpace.Clear()
    mFilterState.Clear()

  End Sub


  Public Overloads Sub Clear(ByVal iKeepStructure As Boolean)

    ' Keeping the structure clears the whole space but only the non-structure elements of the
    ' state.
    If iKeepStructure Then
      ' Fill states must be kept in environments with a maximum version lower than 93,
      ' because only in that case global filters are to be discarded.
      ' Selections in global filters must also be kept in environments with a maximum
      ' version below 93, because they may (and usually do) contain global ranges for
      ' the clipboard.
      mFilterSpace.Clear()

      Dim lElement As QDbElement
      ' ToArray takes a snapshot first because UsingRemove changes mFilterState.Using while the
      ' loop runs.
      For Each lElement In mFilterState.Using.ToArray()
        If Not TypeOf lElement Is QDbStructure Then
          mFilterState.UsingRemove(lElement)
        End If
      Next

    Else
      Me.Clear()
    End If
  End Sub

  Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)

    Dim lElement As QDbElement

    ' An element the sub-filter already uses is not added a second time, and no base event is
    ' raised.
    If Not SubFilter Is Nothing AndAlso _
      SubFilter.UsingContains(iElement) Then
      ' do not add global filters twice
      Exit Sub
    End If

    MyBase.UsingAdd(iElement)

    lElement = iElement
    If TypeOf lElement Is QDbFilter Then
      AddFilter(CType(lElement, QDbFilter))
    End If
  End Sub

  Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)

    Dim lElement As QDbElement

    ' The base removal runs first. A drilldown is also taken out of both areas, and a filter
    ' ends the sub-filter link.
    MyBase.UsingRemove(iElement)

    lElement = iElement
    Select Case True

      Case TypeOf lElement Is QDbFilter
        RemoveFilter(CType(lElement, QDbFilter))

      Case TypeOf lElement Is QDbDrilldown
        Me.FilterSpace.UsingRemove(iElement)
        Me.FilterState.UsingRemove(iElement)

    End Select
  End Sub


  Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo _
                         , ByVal cIgnoreList As QDcElement _
                         )
    MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

    ' A reusable filter inside another filter puts that parent filter on the ignore list for the
    ' delete.
    If Reusable AndAlso TypeOf Parent() Is QDbFilter Then
      cIgnoreList.Add(Parent, True)
    End If

  End Sub

  Protected Overrides Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
    MyBase.OnIsDisposing(iEventArgs)

    If Reusable AndAlso iEventArgs.RemoveQueryElementsOnly Then
      ' remove local filters from the global list
      Dim lParentFilter As QDbFilter

      ' CType assumes a reusable filter's parent is a filter. RemoveFilter clears that parent's
      ' sub-filter link and handlers.
      lParentFilter = CType(Parent(), QDbFilter)
      lParentFilter.RemoveFilter(Me)
    End If

  End Sub


  Private Sub AddFilter(ByVal iFilter As QDbFilter)

    ' Only one sub-filter is kept; adding another filter replaces the reference without
    ' unregistering the first.
    mSubFilter = iFilter

    ' While initializing, the sub-filter's areas may not be filled yet, so copying waits for
    ' EndInit.
    If Not Initializing Then
      CopyDrilldowns()
    End If
    RegisterFilter(iFilter)

    'Update areas in case they contain things defined by the sub filters
    FilterSpace.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
    FilterState.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)

  End Sub


  Protected Overloads Overrides Function ElementsToSave() As QDcElement

    Return MyBase.ElementsToSave()

  End Function


  Private Sub CopyDrilldowns()
    'Add all drilldowns of sub filter to filter
    Dim lSourceElement As QDbElement
    Dim lSourceDrilldown As QDbDrilldown
    Dim lTargetDrilldown As QDbDrilldown

    For Each lSourceElement In mSubFilter.FilterState.Using

      If QDgGlobal.TypeChecks.IsDrilldown(lSourceElement) Then

        lSourceDrilldown = CType(lSourceElement, QDbDrilldown)
        ' State drilldowns are always recreated from the sub-filter. Their attributes are new
        ' instances, not shared ones.
        lTargetDrilldown = FilterState.CreateDrilldown(lSourceDrilldown.Characteristic, QDeAreaType.FilterState)
        lTargetDrilldown.AreaType = lSourceDrilldown.AreaType

        'also copy attributes
        Dim lSourceAttributeElement As QDbElement = Nothing
        Dim lAttribute As QDbAttribute = Nothing
        Dim lNewAttribute As QDbAttribute = Nothing

        For Each lSourceAttributeElement In lSourceDrilldown.Using
          If TypeOf lSourceAttributeElement Is QDbAttribute Then
            lAttribute = CType(lSourceAttributeElement, QDbAttribute)
            lNewAttribute = QDbAttribute.Create(lAttribute.AttributeMeta, _
                                                lSourceDrilldown.Characteristic)
            ' The new attribute starts with an empty where-used list before it goes into the
            ' target drilldown.
            lNewAttribute.WhereUsedClear()
            lTargetDrilldown.UsingAdd(lNewAttribute)
          End If
        Next lSourceAttributeElement

        FilterState.UsingAdd(lTargetDrilldown)
        lTargetDrilldown.PropertyProvider = lSourceDrilldown

      End If
    Next lSourceElement

    For Each lSourceElement In mSubFilter.FilterSpace.Using

      If QDgGlobal.TypeChecks.IsDrilldown(lSourceElement) Then

        lSourceDrilldown = CType(lSourceElement, QDbDrilldown)

        ' A space drilldown is only created under sorted display. Otherwise an existing one is
        ' linked, and a characteristic with no local drilldown gets no link.
        If QDgCapabilities.IsFilterWithSortInfo AndAlso FilterSpace.SortedDisplay.ValueResolved Then
          lTargetDrilldown = _
            FilterSpace.CreateDrilldown(lSourceDrilldown.Characteristic, QDeAreaType.FilterSpace)
          lTargetDrilldown.AreaType = lSourceDrilldown.AreaType
          FilterSpace.UsingAdd(lTargetDrilldown)

        Else
          lTargetDrilldown = FilterSpace.FindDrilldown(lSourceDrilldown.Characteristic)
        End If

        If lTargetDrilldown IsNot Nothing Then
          lTargetDrilldown.PropertyProvider = lSourceDrilldown

        End If

      End If

    Next lSourceElement

  End Sub


  ''' <summary>
  ''' Merges all selections, properties and attributes of filter iFilter in the
  ''' selections of this filter.
  ''' </summary>
  ''' <param name="iFilter">Filter to be added to this filter</param>
  ''' <remarks>Used to merge selections of query reusable filters of the default 
  ''' values into the result</remarks>
  Public Sub MergeFilter(ByVal iFilter As QDbFilter)

    Dim lFilterElement As QDbElement
    Dim lFilterRange As QDbRange = Nothing
    Dim lFilterDrilldown As QDbDrilldown
    Dim lFilterSelectionLine As QDbSelectionLine = Nothing

    Dim lQueryDrilldown As QDbDrilldown
    Dim lQuerySelectionLine As QDbSelectionLine = Nothing

    For Each lFilterElement In iFilter.FilterState.Using
      'Do not add reusable filters to nonreusable filters
      If TypeOf lFilterElement Is QDbDrilldown _
           AndAlso Not TypeOf lFilterElement Is QDbVariable Then

        lFilterDrilldown = CType(lFilterElement, QDbDrilldown)
        ' The state drilldown is created for the characteristic and takes its properties from
        ' the source drilldown before ranges move.
        lQueryDrilldown = Me.FilterState.CreateDrilldown(lFilterDrilldown.Characteristic, QDeAreaType.FilterState)
        lQueryDrilldown.ResolveProperties(lFilterDrilldown)

        For Each lFilterSelectionLine In lFilterDrilldown.SelectionLinesState

          'copy all ranges into state selection lines
          lQuerySelectionLine = lQueryDrilldown.SelectionLinesState.Item(lFilterSelectionLine.Characteristic)

          ' Ranges move only when the target drilldown already has a state line for the
          ' characteristic. Otherwise they stay in the source filter.
          If Not lQuerySelectionLine Is Nothing Then

            ' Each range is taken from index 0 and then removed, so the source line ends up
            ' empty. Ranges already present in the target are dropped rather than added again.
            ' Example: 3 source ranges with 1 already in the target leave 0 in the source and
            ' add 2 to the target.
            While lFilterSelectionLine.Ranges.Count > 0
              lFilterRange = lFilterSelectionLine.Ranges.Item(0)
              lFilterSelectionLine.Ranges.Remove(lFilterRange)
              If Not lQuerySelectionLine.Ranges.Contains(lFilterRange) Then
                lQuerySelectionLine.Ranges.Add(lFilterRange)
              End If
            End While
          End If
        Next lFilterSelectionLine
      End If
    Next lFilterElement

    For Each lFilterElement In iFilter.FilterSpace.Using
      'Do not add reusable filters to nonreusable filters
      If TypeOf lFilterElement Is QDbDrilldown _
        AndAlso Not TypeOf lFilterElement Is QDbVariable Then

        lFilterDrilldown = CType(lFilterElement, QDbDrilldown)
        lQueryDrilldown = Me.FilterSpace.FindDrilldown(lFilterDrilldown.Characteristic)

        If lQueryDrilldown Is Nothing Then
          lQueryDrilldown = Me.FilterSpace.CreateDrilldown(lFilterDrilldown.Characteristic, QDeAreaType.FilterSpace)
          Me.FilterSpace.UsingAdd(lQueryDrilldown)
        End If
        ' CreateDrilldown above may also return Nothing, so properties are only resolved for a
        ' drilldown that exists.
        If Not lQueryDrilldown Is Nothing Then
          lQueryDrilldown.ResolveProperties(lFilterDrilldown)

        'copy all ranges into space selection lines
        For Each lFilterSelectionLine In lFilterDrilldown.SelectionLinesSpace
          lQuerySelectionLine = lQueryDrilldown.SelectionLinesSpace.Item(lFilterSelectionLine.Characteristic)

          ' Unlike the state loop, a missing space line is created here, so space ranges are
          ' always moved.
          If lQuerySelectionLine Is Nothing Then
            lQuerySelectionLine = lQueryDrilldown.CreateSelectionLine(QDeFilterType.Space, lFilterDrilldown.Characteristic)
          End If

          While lFilterSelectionLine.Ranges.Count > 0
            lFilterRange = lFilterSelectionLine.Ranges.Item(0)
            lFilterSelectionLine.Ranges.Remove(lFilterRange)
            If Not lQuerySelectionLine.Ranges.Contains(lFilterRange) Then
              lQuerySelectionLine.Ranges.Add(lFilterRange)
            End If
          End While
        Next lFilterSelectionLine
        End If

        ' Refreshing pulls in the texts and attributes that came with the moved ranges.
        If Not lQueryDrilldown Is Nothing Then
          ' add texts and attributes that were merged in 
          ' with the selection lines
          lQueryDrilldown.UsingRefresh()
        End If
      End If
    Next lFilterElement

  End Sub


  Private Sub RemoveFilter(ByVal iFilter As QDbFilter)

    ' The reference is cleared first; non-variable drilldowns in both areas then lose their
    ' property links.
    mSubFilter = Nothing

    Dim lElement As QDbElement
    Dim lDrilldown As QDbDrilldown

    For Each lElement In Me.FilterSpace.Using

      If TypeOf lElement Is QDbDrilldown AndAlso _
         Not TypeOf lElement Is QDbVariable Then

        lDrilldown = CType(lElement, QDbDrilldown)
        lDrilldown.PropertyProvider = Nothing
      End If
    Next

    For Each lElement In Me.FilterState.Using

      If TypeOf lElement Is QDbDrilldown AndAlso _
         Not TypeOf lElement Is QDbVariable Then

        lDrilldown = CType(lElement, QDbDrilldown)
        lDrilldown.PropertyProvider = Nothing
      End If
    Next

    ' Called with the removed filter so that its area events stop reaching this filter.
    UnregisterFilter(iFilter)

    'Update areas in case they contained things defined by the subfilter
    FilterSpace.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
    FilterState.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)

  End Sub


  Public Overrides Sub EndInit()
    'Considers case where sub filter was loaded before filter
    'In this case UsingAdd wasn't able to copy drilldowns
    If Initializing AndAlso Not mSubFilter Is Nothing _
      AndAlso UsingContains(mSubFilter) Then
      CopyDrilldowns()
    End If

    MyBase.EndInit()
  End Sub

#Region "private variables"

  Private mSubFilter As QDbFilter 'Currently applied global filter, if any
  Private mRelatedGroups As QDcElement

#End Region

  Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
    Get
      ' Filters may always be made reusable.
      Return True
    End Get
  End Property


End Class
