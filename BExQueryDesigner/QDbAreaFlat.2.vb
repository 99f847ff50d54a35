' represents the flat area (not nested)
Friend Class QDbAreaFlat
  Inherits QDbArea
  Private mParentSheet As QDbSheet

  Private Sub Init(ByVal iParentSheet As QDbSheet)
    BeginInit()
    AreaType = QDeAreaType.Flat
    pIconId = QDgConstants.IconId.FlatMode
    Text.Value = QDgGlobal.TextPool("018", "Tabular mode")
    ' Paste reads the parent sheet to find or create the keyfigure structure, so it must be set
    ' before keyfigures are pasted.
    mParentSheet = iParentSheet
    EndInit()
  End Sub

  ' ctor
  Public Sub New(ByVal iParentSheet As QDbSheet)
    MyBase.New()
    Init(iParentSheet)
  End Sub

  ' ctor
  Public Sub New(ByVal iUid As String, ByVal iParentSheet As QDbSheet)
    MyBase.New(iUid)
    Init(iParentSheet)
  End Sub

#Region "To/FromTable"
  ' create new ELTXREF line for itEltXRef
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As Communication.RZX0.RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' handle private Target elements
    Dim bEltXRef As Communication.RZX0.RSZ_X_ELTXREF = Nothing
    ' Private targets write their own line at position 0 and consume no number; public targets
    ' increment cPosition before writing, so FLAT_POSN starts at 1. Starting from 0, public
    ' targets A, private P and public B give A=1 and B=2. cPosition is ByRef, so numbering
    ' continues across calls.
    If iTarget.IsPrivate Then
      ' handle private target -> add line for itEltXRef, no for parent
      iTarget.ToTable(iSource, 0, itEltXRef, iToTableInfo)
    Else
      ' create and intialize xRef
      bEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)

      ' currently LINE_NO = FLAT_POSN,
      ' LINE_NO = 0  not possible
      ' ! other than in COLS/ROWS position is incremented for each ELTXREF record
      cPosition += 1
      ' set FLAT_POSN
      bEltXRef.FLAT_POSN = QDgEnum.ToAbap(cPosition, 10)

      ' to table other attributes of the ELTXREF line
      iTarget.ToTable(iSource, bEltXRef, iToTableInfo)
    End If
    ' Always reports success, for private and public targets alike.
    Return True
  End Function

#End Region


#Region "Paste"


  ' if possible, return the relative position where pasting is possible
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    ' if not passed on
    Dim bTestChild As Boolean
    Dim bElement As QDbElement
    Dim bTargetView As IQDView = Nothing
    Dim bResult As QDeRelativePositions = QDeRelativePositions.Nil
    ' AboveAndBelow is the default; OnItem is used when the source is already present in this
    ' area.
    Dim bPosition As QDeRelativePositions = QDeRelativePositions.AboveAndBelow
    If cPasteInfo.SourceAvailable Then
      ' get target view
      bTargetView = FindMyView(AreaType)

      ' test if source is allowed in flat to set relative position to AboveAndBelow
      Select Case True
        ' Select Case True takes the first matching case, so a source from this area is never
        ' searched for a matching drilldown or attribute.
        Case AreaType = cPasteInfo.SourceAreaType
          bTestChild = True
        Case cPasteInfo.SourceIsKeyfigure()
          bTestChild = True
        Case cPasteInfo.SourceIsCharacteristic()
          bTestChild = True
          For Each bElement In [Using]
            If TypeOf bElement Is QDbDrilldown Then
              Dim bDrilldown As QDbDrilldown
              bDrilldown = CType(bElement, QDbDrilldown)
              ' An existing drilldown for the same characteristic turns the request into OnItem
              ' against that drilldown's view, and clears IsForwarded so the test is not
              ' skipped.
              If bDrilldown.Characteristic Is cPasteInfo.Source Then
                cPasteInfo.IsForwarded = False
                bPosition = QDeRelativePositions.OnItem
                ' get the source view to allow copy and move of source drilldown
                bTargetView = bDrilldown.FindMyView(AreaType)
                Exit For
              End If
            End If
          Next
        Case cPasteInfo.SourceIsAttribute
          bTestChild = True
          For Each bElement In [Using]
            If TypeOf bElement Is QDbAttribute Then
              Dim bAttribute As QDbAttribute
              bAttribute = CType(bElement, QDbAttribute)
              ' Attributes match by meta reference, the same rule QDbAttribute.Create uses.
              If bAttribute.AttributeMeta Is cPasteInfo.Source Then
                cPasteInfo.IsForwarded = False
                bPosition = QDeRelativePositions.OnItem
                ' get the source view to allow copy and move of source attribute
                bTargetView = bAttribute.FindMyView(AreaType)
                Exit For
              End If
            End If
          Next
      End Select

      ' ow, get the relative position for source
      If bTestChild Then
        ' Forwarded requests are answered without a child test; sources matching no case above
        ' get Nil.
        If cPasteInfo.IsForwarded Then
          bResult = QDeRelativePositions.AboveAndBelow
        Else
          ' pass one to test child object
          bResult = DoDefaultPasteAllowed(bTargetView, cPasteInfo, bPosition, cPasteInfo.NewTargetView)
        End If
      End If
    End If

    ' done, return relative position or allow move of children
    Return bResult
  End Function

  Public Overrides Function Paste(ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    ' paste data for this area
    ' create an empty cElement list
    Dim bList As New QDcElement(QDgGlobal.DisplayClassAndMethod)
    Dim bTargetArea As QDeAreaType = iPasteInfo.TargetAreaType

    ' prepare for paste
    Dim bPasteIntoUsage As Boolean

    If iPasteInfo.SourceAvailable Then
      ' create list of elements, each source view is converted into a target element
      Dim bSourceView As IQDView
      Dim bSourceElement As IQDDisplayable
      Dim bTargetStructure As QDbStructure
      ' get the characteristic for optimized drilldown handling (spends time)
      Dim bTargetCharacteristics As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)

      ' Each source view becomes one or more target elements in bList, in source order.
      For Each bSourceView In iPasteInfo.SourceViews
        bSourceElement = bSourceView.ModelObject

        Select Case True
          Case iPasteInfo.SourceAreaIsInfoProvider
            Select Case True
              Case iPasteInfo.SourceIsKeyfigure
                ' Keyfigures need a keyfigure structure; if none exists, an empty one is created
                ' in the columns at position 0.
                bTargetStructure = mParentSheet.StructureKeyfigure
                If bTargetStructure Is Nothing Then
                  ' if no keyfigure structure exists, create an empty one
                  bTargetStructure = mParentSheet.StructureCreate(QDeAreaType.Column, 0)
                End If
                bList.Add(New QDbStructureMemberSelection(bSourceElement), False)

              Case iPasteInfo.SourceIsCharacteristic
                Dim bSourceCharacteristic As QDbCharacteristic = CType(bSourceElement, QDbCharacteristic)
                ' check if characteristic is unique in flat area
                If Not bTargetCharacteristics.Contains(bSourceCharacteristic) Then
                  bTargetCharacteristics.Add(bSourceCharacteristic, True)
                  ' add missing drilldown
                  Dim bTargetDrilldown As QDbDrilldown = CreateDrilldown(bSourceCharacteristic, QDeAreaType.Row)
                  If Not UsingContains(bTargetDrilldown) AndAlso Not bList.Contains(bTargetDrilldown) Then
                    bList.Add(bTargetDrilldown, False)
                  End If
                End If

              Case iPasteInfo.SourceIsAttribute
                Dim bSourceCharacteristic As QDbCharacteristic

                ' An attribute pulls in the drilldown of its display characteristic, which is
                ' listed before the attribute itself.
                bSourceCharacteristic = CType(bSourceElement, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)

                ' check if characteristic is unique in flat area
                If Not bTargetCharacteristics.Contains(bSourceCharacteristic) Then
                  bTargetCharacteristics.Add(bSourceCharacteristic, True)

                  ' add missing drilldown
                  Dim bTargetDrilldown As QDbDrilldown = CreateDrilldown(bSourceCharacteristic, QDeAreaType.Row)
                  If Not UsingContains(bTargetDrilldown) AndAlso Not bList.Contains(bTargetDrilldown) Then
                    bList.Add(bTargetDrilldown, False)
                  End If
                End If

                Dim bAttributeMeta As QDbAttributeMeta
                Dim bTargetAttribute As QDbAttribute
                bAttributeMeta = CType(bSourceElement, QDbAttributeMeta)
                ' Create reuses the existing attribute element for this meta, so pasting it
                ' again does not create a duplicate.
                bTargetAttribute = QDbAttribute.Create(bAttributeMeta)
                If Not bList.Contains(bTargetAttribute) Then
                  bList.Add(bTargetAttribute, False)
                End If
            End Select
          ' Elements already allowed in tabular mode are moved as they are, and PasteEntries is
          ' told to paste into the usage.
          Case iPasteInfo.SourceIsAllowedInFlat
            If iPasteInfo.SourceIsDrilldown() OrElse
                iPasteInfo.SourceIsStructureMember() OrElse
                iPasteInfo.SourceIsAttribute() Then

              ' reuse attribute from this area
              bList.Add(CType(bSourceElement, QDbElement), False)

              bPasteIntoUsage = True
            End If
        End Select
      Next
    End If

    ' With nothing collected, no undo entry is recorded and False is returned; otherwise undo is
    ' recorded before the list is pasted.
    If bList.Count > 0 Then
      ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
      ' paste into Flat using standard list pasting
      Return PasteEntries(iPasteInfo, bList, iPosition, iRelativePosition, bPasteIntoUsage, bTargetArea)
    End If
  End Function

#End Region

  ' add element to the usings of the area
  Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
    MyBase.UsingAdd(iElement)
  End Sub

End Class
