' Models one characteristic's row in a query selection: the row reaches its selection through the
' owning QDcSelectionLine collection and holds its value restrictions as QDbRange entries. The
' FromTable overloads fill the row from communication records: a select record sets the
' constant-selection flag, and each range or variable record adds a new range. The ToTable
' overloads write the row back out, while a shared counter numbers the range rows across calls.
' The display, context-menu, command and paste overrides pass any decision they do not make
' themselves up to the owning selection or its area. Clone returns a detached copy with no parent
' collection and an empty range set.
Partial Friend Class QDbSelectionLine
  Inherits QDbModelBase
#Region "Membervariables"
  Private mCharacteristic As QDbCharacteristic
#End Region
#Region "Properties"
  Public ReadOnly Property Selection() As QDbSelection
    Get
      ' Selection is Nothing when the line has no parent collection, as with a fresh clone.
      Dim cSelectionLines As QDcSelectionLine = SelectionLines
      Selection = Nothing
      If Not cSelectionLines Is Nothing Then
        Selection = cSelectionLines.Selection
      End If
    End Get
  End Property
  Public ReadOnly Property CharacteristicName() As String
    Get
      CharacteristicName = mCharacteristic.Name.Value
    End Get
  End Property
  Public ReadOnly Property Characteristic() As QDbCharacteristic
    Get
      Characteristic = mCharacteristic
    End Get
  End Property
  Public Property SelectionLines() As QDcSelectionLine
    Get
      SelectionLines = mSelectionLines
    End Get
    Set(ByVal Value As QDcSelectionLine)
      mSelectionLines = Value
    End Set
  End Property
  Public ReadOnly Property Ranges() As QDcRange
    Get
      Ranges = mRanges
    End Get
  End Property
  Public ReadOnly Property SelectionObjectType() As QDeFilterType
    Get
      SelectionObjectType = SelectionLines.SelectionObjectType
    End Get
  End Property
  Public ReadOnly Property IsKeyfigure() As Boolean
    Get
      ' Only true for a single range that is itself a keyfigure on the meta keyfigure
      ' characteristic; any other range count leaves the default False.
      If Ranges.Count = 1 Then
        IsKeyfigure = ((Characteristic Is QDbCharacteristic.MetaKeyfigure) AndAlso Ranges.Item(0).IsKeyfigure)
      End If
    End Get
  End Property
  Private mTextValue As QDpText
  Public ReadOnly Property Text() As QDpText
    Get
      ' One QDpText instance is reused, and its value is overwritten on each read from the first
      ' range's text.
      If mTextValue Is Nothing Then mTextValue = New QDpText("Text")
      If Ranges.Count > 0 Then
        mTextValue.Value = Ranges(0).Text(False)
        Return mTextValue
      End If
      Return Characteristic.Text
    End Get
  End Property
#End Region
#Region "Konstruktor"
  Public Sub New(ByVal iSelectionLines As QDcSelectionLine, ByVal iCharacteristic As QDbCharacteristic)
    mSelectionLines = iSelectionLines
    mCharacteristic = iCharacteristic
    ' The key is the characteristic name, and the Key override below also reads it back from the
    ' characteristic.
    MyBase.Key = iCharacteristic.Name.Value
    Expanded(QDeAreaType.Nil) = True
  End Sub
#End Region
#Region "Subs"
  Friend Function CreateRange(ByVal iValue As QDbValue) As QDbRange
    Dim cRanges As QDcRange = Ranges
    ' An existing range is looked up by the value's name; otherwise a range is built on this
    ' line's range collection.
    If cRanges.Contains(iValue.Name) Then
      CreateRange = cRanges.Item(iValue.Name)
    Else
      CreateRange = New QDbRange(cRanges)
    End If
  End Function
  Public Sub Clear()
    Ranges.Clear()
  End Sub
  Protected Overrides ReadOnly Property Deps() As dramevel.bi.et.QueryDesigner.QDcCollectionBase
    Get
      Deps = Ranges
    End Get
  End Property
#Region "Communication"
#Region "FromTable"
  Friend Sub FromTable(ByVal isSelect As Communication.RZX0.RSZ_X_SELECT, ByVal iElements As QDcElement)
    LocalConstantSelection = QDgEnum.ToBoolean(isSelect.CONSTSEL)
  End Sub
  Friend Sub FromTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
    ' Each range record read creates one more range on this line, so reading the same table twice
    ' yields duplicate ranges.
    Dim cRange As New QDbRange(mRanges)
    cRange.FromTable(isRange, iElements)
  End Sub
  Friend Sub FromTable(ByVal isVar As Communication.RZX0.RSZ_X_VAR, ByVal iElements As QDcElement)
    Dim cRange As New QDbRange(mRanges)
    cRange.FromTable(isVar, iElements)
  End Sub
#End Region
  Public Sub ClearSort()
    SortSpace = 0
    SortState = 0
  End Sub
#Region "ToTable"
  Friend Function ToTable(ByVal isSelect As Communication.RZX0.RSZ_X_SELECT, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    isSelect.IOBJNM = Characteristic.Name.Value
    isSelect.SORT = QDgEnum.ToAbap(SortSpace)
    isSelect.SORT_SELSTATE = QDgEnum.ToAbap(SortState)
    isSelect.CONTYPE = "0"
    ' A VB True converts to -1, so negating a comparison gives 1 or 0. With SortSpace 3 and
    ' SortState 0 the type is 1, and with both positive it is 1 + 2 = 3.
    Dim cSOTP As QDeFilterType = CType(-(SortSpace > 0) + 2 * -(SortState > 0), QDeFilterType)
    isSelect.SOTP = QDgEnum.ToAbap(cSOTP)
    isSelect.CONSTSEL = QDgEnum.ToAbap(LocalConstantSelection)
    Return True
  End Function
  ''' <summary>
  ''' cCounter is passed by reference so that range numbers keep rising across all selection lines
  ''' written into the same table.
  ''' </summary>
  Friend Function ToTable(ByRef cCounter As Integer, ByVal itRange As Communication.RZX0.RSZ_X_RANGETable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    For Each cRange As QDbRange In mRanges
      ' The counter also advances for a range whose ToTable returns False, which leaves a gap in
      ' ENUM.
      cCounter += 1
      Dim isRange As New Communication.RZX0.RSZ_X_RANGE
      ' This needs the line to be attached, because a detached clone has no parent collection.
      isRange.ELTUID = mSelectionLines.Selection.UidGet(iToTableInfo)
      isRange.IOBJNM = Characteristic.Name.Value
      isRange.ENUM = QDgEnum.ToAbap(cCounter, 4)
      If cRange.ToTable(isRange, iToTableInfo) Then itRange.Add(isRange)
    Next
    Return True
  End Function
  Friend Function ToTable(ByVal isVar As Communication.RZX0.RSZ_X_VAR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Only the first range feeds the variable record, and any further ranges are ignored here.
    If Ranges.Count > 0 Then
      Dim cRange As QDbRange = Ranges.Item(0)
      Return cRange.ToTable(isVar, iToTableInfo)
    End If
    ' With no range, only the to-date gets a zero date, and the call still reports success.
    isVar.DATETO = "00000000"
    Return True
  End Function
#End Region
#End Region
#End Region

#Region "Overrides"
  Public Overrides Property Key() As String
    Get
      ' The getter ignores the value stored by the setter and always returns the characteristic's
      ' name.
      Key = CharacteristicName
    End Get
    Set(ByVal Value As String)
      MyBase.Key = Value
    End Set
  End Property
  Public Overrides ReadOnly Property IconId() As Integer
    Get
      IconId = Characteristic.IconId
    End Get
  End Property
  Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    Dim cAreaType As QDeAreaType = iDisplayContext.AreaType
    ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
    cView.Text = Characteristic.Text.ValueResolved
    ' AccessAchieved levels below 8 make the header read-only.
    cView.ReadOnly = (CInt(Selection.AccessAchieved) < 8)
    If cAreaType = QDeAreaType.SelectionDetail Then
      cView.Expanded = True
    End If
    If QDgConstants.InstanceDebug Then
      cView.Text &= "-" & CType(cView, IQDCollectionEntry).Key
    End If
  End Function
  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
    If QDgGlobal.AreaChecks.AreaIsWithValues(iCommandContext.AreaType) Then
      cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
      ' The meta keyfigure characteristic gets clipboard entries but no range entry.
      If Not (Characteristic Is QDbCharacteristic.MetaKeyfigure) Then
        cPopupMenu = cPopupMenu Or QDePopupMenu.Range
      End If
    End If
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
  End Sub
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As dramevel.bi.et.QueryDesigner.QDbCommandContext, ByRef cResult As dramevel.bi.et.QueryDesigner.QDeCommandAllowed)
    With iCommand
      ' The commands listed here are decided by this line itself, and Copy is explicitly
      ' disallowed. Other commands go to the parent area only if no result has been set yet.
      Select Case .Name
        Case "ConstantSelection" : ToCommandAllowed(True, cResult)
        Case "Cut" : ToCommandAllowed(True, cResult)
        Case "Copy" : ToCommandAllowed(False, cResult)
        Case "Paste" : ToCommandAllowed(True, cResult)
        Case "RemoveModelObject" : ToCommandAllowed(True, cResult)
        Case "SelectValues" : ToCommandAllowed(True, cResult)
        Case Else
          If cResult = QDeCommandAllowed.Nil Then
            Dim cArea As QDbArea = Selection.ParentArea(iCommandContext.AreaType)
            If Not cArea Is Nothing Then
              cArea.CommandAllowed(iCommand, iCommandContext, cResult)
            End If
          End If
      End Select
    End With
    ' The base class always runs last, even after the area has answered.
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    Dim bOk As Boolean
    With cPasteInfo
      Dim cSelection As QDbSelection = Selection
      PasteAllowed = QDeRelativePositions.Nil
      If .SourceIsValueType Then
        Dim cCharacteristic As QDbCharacteristic
        cCharacteristic = CType(.Source, IQDValueType).DisplayCharacteristic(.SourceView)
        bOk = cCharacteristic Is Characteristic
      ElseIf .SourceIsRange Then
        Dim cCharacteristic As QDbCharacteristic
        cCharacteristic = CType(.Source, QDbRange).SelectionLine.Characteristic
        bOk = cCharacteristic Is Characteristic
      ElseIf .SourceIsCharacteristic Then
        bOk = True
      End If
      ' Once the source matches, the selection decides, and any position it allows is widened to
      ' AboveAndBelow.
      If bOk AndAlso Not cSelection Is Nothing Then
        PasteAllowed = cSelection.PasteAllowed(cPasteInfo)
        If PasteAllowed <> QDeRelativePositions.Nil Then PasteAllowed = QDeRelativePositions.AboveAndBelow
      End If
    End With
  End Function
  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    Paste = MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
    ' The base paste still runs, but its result is replaced by the selection's result.
    Paste = Selection.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
  End Function
  Public Overrides Function Clone() As Object
    Dim clonedObject As QDbSelectionLine = CType(MyBase.Clone, QDbSelectionLine)
    ' The clone shares neither the parent collection nor the ranges with the original.
    clonedObject.mSelectionLines = Nothing
    clonedObject.mRanges = New QDcRange(clonedObject, "QDbSelectionLine-Ranges", False)
    Return clonedObject
  End Function
  Public Overrides ReadOnly Property _Debug() As String
    Get
      _Debug = String.Format("{0} for {1}", MyBase._Debug, mCharacteristic._Debug)
    End Get
  End Property
  Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
    cProtocol.Indent()
    cProtocol.WriteLine(_Debug)
    ' A second indent sets the ranges one level below the line's own debug text.
    cProtocol.Indent()
    For Each cRange As QDbRange In Ranges
      cRange.DebugProtocol(cProtocol)
    Next
    cProtocol.Unindent()
    cProtocol.Unindent()
  End Sub
#End Region
#Region "Befehle"
  Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
    Ranges.ElementsGet(cElements, iType)
  End Sub
  Public Function Delete() As Boolean
    Dim result As Boolean = True
    ' The selection is captured before Dispose so that the redisplay goes to the selection this
    ' line belonged to.
    Dim cSelection As QDbSelection = Selection
    Me.Dispose()
    cSelection.SendRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
    ' Always returns True.
    Return result
  End Function
#End Region
End Class
