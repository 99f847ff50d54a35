' area for
' - columns header
' - rows header
Friend Class QDbAreaRowsCols
  Inherits QDbArea

#Region "Member"
  Private mParentSheet As QDbSheet 'x-element for column headers area
  Private ReadOnly mDisplayAsHierarchy As New QDpBoolean(Me, "DisplayAsHierarchy") 'HIERROWS/HIERCOLS
  ''' <summary>
  ''' Field initializers run in declaration order; mDisplayAsHierarchy must be declared above this
  ''' line, or the expand level would receive Nothing.
  ''' </summary>
  Private ReadOnly mUniversalPresentationHierarchyExpandLevel As New QDpUniversalPresentationHierarchyExpandLevel(Me, mDisplayAsHierarchy) 'UNIVERSALPRESENTATIONHIERARCHYEXPANDLEVEL
#End Region

  '----------
  'ctor
  Private Sub Init(ByVal iParentSheet As QDbSheet, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)
    ' Keep initial assignments between BeginInit and EndInit.
    BeginInit()
    AreaType = iAreaType
    pIconId = iIconId
    Text.Value = iText
    mParentSheet = iParentSheet
    EndInit()
  End Sub

  Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)
    MyBase.New()
    Init(iParentSheet, iText, iAreaType, iIconId)

  End Sub

  Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iUid As String, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)
    MyBase.New(iUid)
    Init(iParentSheet, iText, iAreaType, iIconId)
  End Sub

#Region "Properties"

  ' get reference to property
  Public ReadOnly Property ParentSheet() As QDbSheet
    Get
      Return mParentSheet
    End Get
  End Property

  ' get reference to property
  Public ReadOnly Property DisplayAsHierarchy() As QDpBoolean
    Get
      Return mDisplayAsHierarchy
    End Get
  End Property

  ' get reference to property
  Public ReadOnly Property UniversalPresentationHierarchyExpandLevel() As QDpUniversalPresentationHierarchyExpandLevel
    Get
      Return mUniversalPresentationHierarchyExpandLevel
    End Get
  End Property

#End Region

#Region "CommandAllowed"

  ' return allowed popup menu
  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
    ' The RowsColsArea bit is added before the base call, so the base sees the combined menu.
    cPopupMenu = cPopupMenu Or QDePopupMenu.RowsColsArea
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
  End Sub

  ' check if given command is allowed for element
  ' - no general rules
  ' - command specific test, may allow the commands to be executed
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
    Dim bResult As QDeCommandAllowed

    ' commands on area
    Select Case iCommand.Name
      Case "NewStructure"
        bResult = QDeCommandAllowed.No
        ' A new structure needs a loaded InfoProvider, a sheet and fewer than two structures: 0
        ' or 1 is allowed, 2 is refused.
        If iCommand.ApplicationData.InfoProvider.IsLoaded AndAlso
          iCommand.CurrentQuery.Sheet IsNot Nothing AndAlso
          iCommand.CurrentQuery.Sheet.StructureCount < 2 Then
          ' allow only if start with empty structure allowed
          bResult = QDeCommandAllowed.Yes
        End If
        ' Always writes either Yes or No for NewStructure before the base call.
        ToCommandAllowed(bResult, cResult)
    End Select
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub
#End Region

#Region "Paste"

  ' test if pasting of given source is allowed, return the relative positions where pasting is possible
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    ' if not passed on
    Dim bForbiddenUsings As Boolean
    Dim bResult As QDeRelativePositions = QDeRelativePositions.Nil

    ' the context flag. If set, pasting is passed on to the base area when no result was found
    Dim bContextCharacteristic As Boolean

    ' True lets sources that find no result fall back to the base area; value types,
    ' characteristics and structures clear it.
    bContextCharacteristic = True

    If cPasteInfo.SourceAvailable Then
      Select Case cPasteInfo.SourceAreaType
        Case QDeAreaType.InfoProvider
          Dim bQuery As QDbQuery
          Dim bSourceElement As QDbElement
          Dim bTargetView As IQDView
          bTargetView = FindMyView(AreaType)
          ' Each structure in this area is asked first, and the first non-Nil answer wins.
          If cPasteInfo.SourceIsValueType OrElse cPasteInfo.SourceIsCharacteristic Then
            For Each bSourceElement In [Using]
              If TypeOf bSourceElement Is QDbStructure Then
                Dim bSourceStructure As QDbStructure
                Dim bSourceView As IQDView
                bSourceStructure = CType(bSourceElement, QDbStructure)

                ' use the same mechanisms as in DoPasteValueType to decide if allowed (checks allowed on sheet level)
                bResult = bSourceStructure.PasteAllowed(cPasteInfo)
                If Not bResult = QDeRelativePositions.Nil Then
                  ' determine the view of the current pasting
                  For Each bSourceView In bTargetView.Deps
                    If bSourceView.ModelObject Is bSourceStructure Then
                      ' A structure's answer is replaced by the default test on its view with
                      ' Below; if no dependent view matches, the structure's own answer stays.
                      bResult = DoDefaultPasteAllowed(bSourceView, cPasteInfo, QDeRelativePositions.Below, cPasteInfo.NewTargetView)
                      Exit For
                    End If
                  Next
                End If
                If Not bResult = QDeRelativePositions.Nil Then
                  Exit For
                End If
              End If
            Next
            ' Reached only when no structure accepted the source.
            If bResult = QDeRelativePositions.Nil Then
              If cPasteInfo.SourceIsKeyfigure() Then 'generic-drag
                ' allow keyfigure only if keyfigure structure does not exist or is filter
                bQuery = cPasteInfo.ApplicationData.Query
                If bQuery IsNot Nothing Then
                  If Not bQuery.Filter.IsKeyfigure Then
                    ' True only when neither the filter nor the query is a keyfigure one; a
                    ' missing query leaves it False.
                    bForbiddenUsings = (Not bQuery.IsKeyfigure)
                  End If
                End If
              ElseIf cPasteInfo.SourceIsValueType Then
                ' For other value types, forwarding applies while fewer than two structures
                ' exist.
                bForbiddenUsings = cPasteInfo.ApplicationData.Query.Sheet.StructureCount < 2
              End If
            End If

            ' characteristic 
            If cPasteInfo.SourceIsCharacteristic() Then

              ' This overwrites any bForbiddenUsings set above for characteristic sources.
              Dim bCharacteristic As QDbCharacteristic = CType(cPasteInfo.Source, QDbCharacteristic)

              bForbiddenUsings = cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(bCharacteristic)
              ' If this area already drills down on the characteristic, SameObject is returned
              ' and NewTargetView points at that drilldown, so the paste inserts rather than
              ' moves the drilldown.
              If Not bForbiddenUsings Then ' charcteristic already in row/col
                Dim bRowOrColDrilldown As QDbDrilldown = FindDrilldown(bCharacteristic)
                If bRowOrColDrilldown IsNot Nothing Then
                  ' TargetView used by structure-member insert target position, -> paste, not move drilldown
                  cPasteInfo.NewTargetView = bRowOrColDrilldown.FindMyView(cPasteInfo.TargetAreaType)
                  bResult = QDeRelativePositions.SameObject
                End If
              End If
            End If

            ' Value types and characteristics never fall back to the base area.
            bContextCharacteristic = False
          ElseIf cPasteInfo.SourceIsAttribute Then
            ' if characterstic allowed, attribute is forbidden
            ' done in QDbDrilldown 
            bContextCharacteristic = True
          ElseIf cPasteInfo.SourceIsStructure Then
            Dim bQueryStructure As QDbStructure = CType(cPasteInfo.Source, QDbStructure)
            bContextCharacteristic = False
            ' Structures decide forwarding only through IsStructureAllowed, with no base
            ' fallback.
            bForbiddenUsings = cPasteInfo.ApplicationData.Query.Sheet.IsStructureAllowed(bQueryStructure)
          End If

          ' When set, this replaces any result found above; SameObject is reached only when it
          ' is False.
          If bForbiddenUsings Then
            ' no further checking -> just forwarding to row/col if structure exists
            bResult = DoDefaultPasteAllowed(bTargetView, cPasteInfo, QDeRelativePositions.AboveAndBelow, cPasteInfo.NewTargetView)
          End If

        Case QDeAreaType.Row, QDeAreaType.Column
          ' paste a structure to move to the structure 
          If cPasteInfo.IsCut AndAlso cPasteInfo.SourceIsStructure() Then
            ' A cut structure from the other rows/cols area may be dropped Below; from the same
            ' area the result stays Nil and the base decides.
            If Not cPasteInfo.SourceAreaType = AreaType Then
              ' allowed if move from one to other area
              bResult = QDeRelativePositions.Below
            End If
          End If
      End Select
    End If

    If bResult = QDeRelativePositions.Nil Then
      ' default
      If bContextCharacteristic Then
        ' The base is consulted only while the result is Nil and the fallback flag is still set.
        bResult = MyBase.PasteAllowed(cPasteInfo)
      End If
    End If
    Return bResult
  End Function

  ' paste data to rows/cols header to iPosition following iRelativePosition
  Public Overrides Function Paste(ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    Dim bResult As Boolean
    ' pass pasting back to values
    If iPasteInfo.SourceAvailable Then
      Select Case iPasteInfo.SourceAreaType
        Case QDeAreaType.InfoProvider
          ' Undo is recorded before StructureCreate, so undoing removes the new structure too.
          If iPasteInfo.SourceIsValueType() Then
            Dim bNewStructure As QDbStructure
            ' save old structure
            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)

            ' pass pasting back to the new structure
            bNewStructure = iPasteInfo.ApplicationData.Query.Sheet.StructureCreate(AreaType, iPosition)

            bNewStructure.Expanded(QDeAreaType.Nil) = True
            ' get pasting of paste is at last position
            bResult = bNewStructure.Paste(iPasteInfo, QDeRelativePositions.Below, eUndoBuffer)
          ElseIf iPasteInfo.SourceIsStructure() Then
            Dim bNewStructure As QDbStructure
            ' save old structure
            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)

            ' pass pasting back to the new structure
            bNewStructure = CType(iPasteInfo.Source, QDbStructure)
            bNewStructure.Expanded(QDeAreaType.Nil) = True
            ' add the structure to the area
            iPasteInfo.ApplicationData.Query.Sheet.StructureAdd(bNewStructure, AreaType)

          End If
      End Select
    End If
    ' The base paste runs whenever the branch above did not report success.
    If Not bResult Then
      bResult = MyBase.Paste(iPosition, iRelativePosition, iPasteInfo, eUndoBuffer)
    End If
    Return bResult
  End Function

#End Region


#Region "To/FromTable"

  ' get internal element data from isEltProp
  ' ! Visible element only, not TPOOL or HIERARCHY
  Friend Sub FromTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP)
    ' activate visible element specific properties
    If AreaType = QDeAreaType.Column Then
      ' Columns read the HIERCOLS fields and rows the HIERROWS fields; other area types keep
      ' their current values.
      mDisplayAsHierarchy.AbapValue = isEltProp.HIERCOLS
      mUniversalPresentationHierarchyExpandLevel.AbapValue = isEltProp.HIERCOLSLEVEL
    ElseIf AreaType = QDeAreaType.Row Then
      mDisplayAsHierarchy.AbapValue = isEltProp.HIERROWS
      mUniversalPresentationHierarchyExpandLevel.AbapValue = isEltProp.HIERROWSLEVEL
    End If
  End Sub

  ' transfer internal element data to itEltProp
  ' ! Visible element only, not TPOOL or HIERARCHY
  Friend Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP) As Boolean
    ' activate visible element specific properties
    If AreaType = QDeAreaType.Column Then
      ' Mirrors FromTable; always returns True, even for area types that write nothing.
      isEltProp.HIERCOLS = mDisplayAsHierarchy.AbapValue
      isEltProp.HIERCOLSLEVEL = mUniversalPresentationHierarchyExpandLevel.AbapValue
    ElseIf AreaType = QDeAreaType.Row Then
      isEltProp.HIERROWS = mDisplayAsHierarchy.AbapValue
      isEltProp.HIERROWSLEVEL = mUniversalPresentationHierarchyExpandLevel.AbapValue
    End If
    Return True
  End Function

#End Region

End Class
