Imports dramevel.bi.et.Communication.RZX0

Partial Friend Class QDbSelectionLine
    Inherits QDbModelBase
    ''' <summary>
    ''' Set from the select record's CONSTSEL flag in FromTable and written back to CONSTSEL in
    ''' ToTable.
    ''' </summary>
    Public LocalConstantSelection As Boolean
    ''' <summary>
    ''' These hold QDeSortType and QDeSortState values. ClearSort resets both, and ToTable exports
    ''' them and also folds them into the SOTP bit flags.
    ''' </summary>
    Public SortSpace, SortState As Integer
    Private mSelectionLines As QDcSelectionLine
    Private mCharacteristic As QDbCharacteristic

#Region "Fields"
    ''' <summary>
    ''' This collection is owned by this line and declared WithEvents. Clone replaces it, so a
    ''' cloned line starts with no ranges.
    ''' </summary>
    Private WithEvents mRanges As New QDcRange(Me, "QDbSelectionLine-Ranges", False)
#End Region

#Region "Properties"

#Region "Selection"
    Public ReadOnly Property Selection() As QDbSelection
        Get
            ' Returns Nothing when the line belongs to no selection-line collection, as happens
            ' for a fresh clone. Otherwise the selection is reached through that collection.
            Dim cSelectionLine = Me.SelectionLines()
            If cSelectionLine Is Nothing Then
                Return Nothing
            End If

            Return cSelectionLine.Selection
        End Get
    End Property
#End Region

#Region "Characteristic"
    Public ReadOnly Property CharacteristicName() As String
        Get
            Return mCharacteristic.Name.Value
        End Get
    End Property

    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            Return mCharacteristic
        End Get
    End Property
#End Region

#Region "SelectionLines"
    Public Property SelectionLines() As QDcSelectionLine
        Get
            Return mSelectionLines
        End Get
        Set(ByVal value As QDcSelectionLine)
            mSelectionLines = value
        End Set
    End Property
#End Region

#Region "Ranges"
    Public ReadOnly Property Ranges() As QDcRange
        Get
            Return mRanges
        End Get
    End Property
#End Region

#Region "SelectionObjectType"
    Public ReadOnly Property SelectionObjectType() As QDeFilterType
        Get
            ' Delegated to the owning collection, so a line outside any collection has no filter
            ' type of its own.
            Return Me.SelectionLines.SelectionObjectType
        End Get
    End Property
#End Region

#Region "IsKeyfigure"
    Public ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' All three conditions must hold: exactly one range, the characteristic being the
            ' shared MetaKeyfigure object (a reference comparison), and that single range
            ' reporting itself as a keyfigure. With two ranges the result is False even for the
            ' keyfigure characteristic.
            If Ranges.Count = 1 AndAlso mCharacteristic Is QDmMetaBase.MetaKeyfigure AndAlso Ranges(0).IsKeyfigure Then

                Return True
            End If
            Return False
        End Get
    End Property
#End Region

#Region "Text"
    Public ReadOnly Property Text() As QDpText
        Get
            ' A single QDpText is created lazily and reused, so every call after the first
            ' overwrites and returns the same object.
            If iText Is Nothing Then
                iText = New QDpText("Text")
            End If

            ' With no ranges the characteristic's own text is returned and the cached object is
            ' left untouched. With one range the text is that range's text. With more ranges only
            ' the first range is shown, for example "A, ..." for three ranges when the new
            ' default-text capability is on, and just "A" otherwise.
            If Ranges.Count = 0 Then
                Return Characteristic.Text
            ElseIf Ranges.Count = 1 Then
                iText.Value = String.Format("{0}", Ranges(0).Text(False))
                Return iText
            Else
                If QDgCapabilities.IsSelectionDefaultTextNew Then
                    iText.Value = String.Format("{0}, ...", Ranges(0).Text(False))
                Else
                    iText.Value = String.Format("{0}", Ranges(0).Text(False))
                End If
                Return iText
            End If
        End Get
    End Property
    Private iText As QDpText
#End Region

#End Region

#Region "Constructor / Destructor"

    Public Sub New(ByVal iSelectionLines As QDcSelectionLine, ByVal iCharacteristic As QDbCharacteristic)
        mSelectionLines = iSelectionLines
        mCharacteristic = iCharacteristic
        ' The base key starts as the characteristic name. The Key override below always reads the
        ' name back, whatever is later assigned to it.
        MyBase.Key = iCharacteristic.Name.Value
    End Sub

#End Region

#Region "Create"
    Friend Function CreateRange(ByVal iValue As QDbValue) As QDbRange
        'never create different ranges for same constant
        With mRanges
            ' Existing ranges are looked up by the value's Name. A value whose name is already
            ' present gets that same range back instead of a new one attached to mRanges.
            If .Contains(iValue.Name) Then
                Return mRanges(iValue.Name)
            End If
            Return New QDbRange(mRanges)
        End With
    End Function
#End Region

#Region "Delete"
    Public Sub Clear()
        Me.Ranges.Clear()
    End Sub
#End Region

#Region "Deps"
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Me.Ranges
        End Get
    End Property
#End Region

#Region "FromTable - Import from ABAP table"

    Friend Sub FromTable(ByVal isSelect As RSZ_X_SELECT, ByVal iElements As QDcElement)
        ' The select record carries only the constant-selection flag for the line. The ranges come
        ' from separate range and variable records through the overloads below.
        LocalConstantSelection = QDgEnum.ToBoolean(isSelect.CONSTSEL)
    End Sub

    Friend Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
        Dim cRange As QDbRange
        ' Each range record adds one new range built on this line's collection and filled from the
        ' record. Importing the same record twice therefore yields two ranges.
        cRange = New QDbRange(mRanges)
        cRange.FromTable(isRange, iElements)
    End Sub

    Friend Sub FromTable(ByVal isVar As RSZ_X_VAR, ByVal iElements As QDcElement)
        Dim cRange As QDbRange
        cRange = New QDbRange(mRanges)
        cRange.FromTable(isVar, iElements)
    End Sub
#End Region

#Region "ToTable - Export to ABAP table"
    Public Sub ClearSort()
        SortSpace = QDeSortType.NoSortType
        SortState = QDeSortState.NoSortState
    End Sub

    Friend Function ToTable(ByVal isSelect As RSZ_X_SELECT, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isSelect.IOBJNM = Me.Characteristic.Name.Value
        isSelect.SORT = QDgEnum.ToAbap(Me.SortSpace)
        isSelect.SORT_SELSTATE = QDgEnum.ToAbap(Me.SortState)
        isSelect.CONTYPE = "0"
        ' Shift binds tighter than Or, and a True comparison negated gives 1. The result is bit 0
        ' set when SortSpace is positive and bit 1 set when SortState is positive. For example,
        ' SortSpace 2 and SortState 0 give 1, and both positive give 3.
        Dim eSelectionLineSelectionObjectType As QDeFilterType = _
           0 _
           Or -(SortSpace > 0) _
           Or -(SortState > 0) _
           << 1
        isSelect.SOTP = QDgEnum.ToAbap(eSelectionLineSelectionObjectType)

        isSelect.CONSTSEL = QDgEnum.ToAbap(Me.LocalConstantSelection)
        Return True
    End Function

    ''' <summary>
    ''' cCounter is ByRef so numbering keeps climbing across calls for several lines. Each range, in
    ''' collection order, takes the next ENUM value, formatted through QDgEnum.ToAbap with 4.
    ''' </summary>
    Friend Function ToTable(ByRef cCounter As Integer, ByVal itRange As RSZ_X_RANGETable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim cRange As QDbRange
        Dim isRange As RSZ_X_RANGE
        For Each cRange In Me.mRanges
            cCounter += 1
            isRange = New RSZ_X_RANGE
            'every range belongs to a selection line anyway so its Uid defines the UidRef
            isRange.ELTUID = Me.mSelectionLines.Selection.UidGet(iToTableInfo)
            isRange.IOBJNM = Me.Characteristic.Name.Value
            isRange.ENUM = QDgEnum.ToAbap(cCounter, 4)
            ' The counter is advanced even when the range's own ToTable returns False and the row
            ' is not added, so skipped ranges leave gaps in ENUM.
            If cRange.ToTable(isRange, iToTableInfo) Then
                itRange.Add(isRange)
            End If
        Next
        Return True
    End Function

    Friend Function ToTable(ByVal isVar As RSZ_X_VAR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' Only the first range feeds a variable record. With no ranges the record gets an all-zero
        ' DATETO and the call still reports success.
        If Ranges.Count > 0 Then
            Return Ranges(0).ToTable(isVar, iToTableInfo)
        Else
            isVar.DATETO = "00000000"
        End If
        Return True
    End Function
#End Region

#Region "Model Overrides"

    Public Overrides Property Key() As String
        Get
            Return Me.CharacteristicName
        End Get
        Set(ByVal value As String)
            MyBase.Key = value
        End Set
    End Property

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            Return Me.Characteristic.IconId
        End Get
    End Property

    Public Overrides Function ToDisplayHeader( _
           ByVal cView As IQDView, _
           ByVal iDisplayContext As QDbDisplayContext _
           ) As QDeToDisplayResult
        Dim eAreaType = iDisplayContext.AreaType
        ' The base header is built first, and its text is then replaced by the resolved
        ' characteristic text.
        Dim eResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        cView.Text = Characteristic.Text.ValueResolved
        'distinguish between read only and protected
        cView.ReadOnly = (Selection.AccessAchieved < QDeAccessType.READWRITE)
        If eAreaType = QDeAreaType.SelectionDetail Then
            cView.Expanded = True
        End If
        If QDgConstants.InstanceDebug Then
            cView.Text = String.Format("{0}-{1}", cView.Text, cView.Key)
        End If
        Return eResult
    End Function
#End Region

#Region "ContextMenu"
    Public Overrides Sub ContextMenu( _
                ByVal iCommandContext As QDbCommandContext, _
                ByRef cPopupMenu As QDePopupMenu _
            )
        ' Menu items are added only in areas that show values. The base class is always called
        ' afterwards with the possibly widened menu.
        If QDgGlobal.AreaChecks.AreaIsWithValues(iCommandContext.AreaType) Then
            'clipboard also on folder (but not on tree)
            cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
            If Characteristic IsNot QDmMetaBase.MetaKeyfigure Then
                'no real range-entry-dars for keyfigures
                cPopupMenu = cPopupMenu Or QDePopupMenu.Range
            End If
        End If
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub
#End Region

#Region "CommandAllowed"
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim cArea As QDbArea
        With iCommand
            Select Case .Name
                'column entry
                Case  _
                        "ConstantSelection" _
                    , "RemoveModelObject" _
                    , "Paste" _
                    , "SelectValues"
                    ToCommandAllowed(Me.Selection.AccessAchieved > QDeAccessType.READ, cResult)
                    'clipboard
                Case "Cut"
                    ToCommandAllowed(Me.Selection.AccessAchieved > QDeAccessType.READ, cResult)
                Case "Copy"
                    ToCommandAllowed(False, cResult)
                Case Else
                    ' Other commands go to the parent area only while no earlier decision has been
                    ' made. The base class is then consulted in every case.
                    If cResult = QDeCommandAllowed.Nil Then
                        cArea = Me.Selection.ParentArea(iCommandContext.AreaType)
                        If cArea IsNot Nothing Then
                            cArea.CommandAllowed(iCommand, iCommandContext, cResult)
                        End If
                    End If
            End Select
        End With
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
#End Region

#Region "Paste"
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim cCharacteristic As QDbCharacteristic
        Dim bCanPaste As Boolean
        Dim ePasteAllowed As QDeRelativePositions

        '- Paste in selection area
        With cPasteInfo
            Dim cSelection = Selection

            ePasteAllowed = QDeRelativePositions.Nil
            Select Case True
                ' Values and ranges may be pasted only when they belong to the same characteristic
                ' object as this line. A characteristic is always accepted, and any other source
                ' leaves bCanPaste False.
                Case .SourceIsValueType
                    'selection value??
                    cCharacteristic = DirectCast(.Source, IQDValueType).DisplayCharacteristic(.SourceView)
                    bCanPaste = cCharacteristic Is Characteristic
                Case .SourceIsRange
                    cCharacteristic = DirectCast(.Source, QDbRange).SelectionLine.Characteristic
                    bCanPaste = cCharacteristic Is Characteristic
                Case .SourceIsCharacteristic
                    bCanPaste = True
                Case Else
                    '- keine Freigabe
            End Select
            If bCanPaste AndAlso cSelection IsNot Nothing Then
                ePasteAllowed = cSelection.PasteAllowed(cPasteInfo)
                'und jetzt ein einfach ...
                If ePasteAllowed <> QDeRelativePositions.Nil Then
                    ePasteAllowed = QDeRelativePositions.AboveAndBelow
                End If
            End If
            Return ePasteAllowed
        End With  'cPasteInfo 
    End Function
    Public Overrides Function Paste( _
           ByVal iPasteInfo As QDbPasteInfo, _
           ByVal iRelativePosition As QDeRelativePositions, _
           ByRef eUndoBuffer As QDbUndoRedoBuffer _
           ) As Boolean
        Paste = MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        Paste = Me.Selection.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
    End Function
#End Region

#Region "Clone"
    Public Overrides Function Clone() As Object
        ' The clone is detached from any collection and gets its own empty range collection owned
        ' by it. It therefore shares no ranges with the original, and its Selection is Nothing
        ' until it is placed in a collection.
        Dim cClone As QDbSelectionLine = CType(MyBase.Clone(), QDbSelectionLine)
        cClone.mSelectionLines = Nothing
        cClone.mRanges = New QDcRange(cClone, "QDbSelectionLine-Ranges", False)
        Return cClone
    End Function
#End Region

#Region "Debugging & Protocolling"
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Format("{0} for {1}", MyBase._Debug, mCharacteristic._Debug)
        End Get
    End Property
    ''' <summary>
    ''' writes content to cProtocol
    ''' </summary>
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        ' Two Indent calls are matched by two Unindent calls, so the line's own debug text and its
        ' ranges one level deeper leave the protocol's indentation as it was found.
        cProtocol.Indent()
        cProtocol.WriteLine(_Debug)
        cProtocol.Indent()
        For Each cRange As QDbRange In Ranges
            cRange.DebugProtocol(cProtocol)
        Next
        cProtocol.Unindent()
        cProtocol.Unindent()

    End Sub
#End Region

#Region "Elements"
    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        ' Element collection is delegated entirely to the ranges, filtered by iType when one is
        ' given.
        Ranges.ElementsGet(cElements, iType)
    End Sub
#End Region

#Region "Delete"
    Public Function Delete() As Boolean
        ' The selection is read before Dispose so the redisplay notification can still be sent to
        ' the selection that owned this line.
        Dim cSelection = Me.Selection
        Dispose()
        '- disposed Me, not cSelection!!!
        cSelection.SendRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        Return True
    End Function
#End Region

End Class
