' Models the tabular area of a query sheet. Both constructors run Init, which sets the flat area
' type, the icon and the text, and keeps the parent sheet that Paste later uses to get or create a
' key-figure structure. PasteAllowed decides where a pasted object may land. Paste then turns the
' pasted sources into drilldowns, attributes or structure member selections and hands the whole
' batch to PasteEntries after recording undo. ToTable writes elements into the XREF table and
' numbers the public ones through a position counter that the caller shares across calls.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

Friend Class QDbAreaFlat
    Inherits QDbArea
    ''' <summary>
    ''' Sheet this area belongs to; Paste reads its key-figure structure and, when it is missing,
    ''' asks the sheet to create one.
    ''' </summary>
    Private mParentSheet As QDbSheet

    ''' <summary>
    ''' Both constructors share this, so the area is set up the same way whichever base constructor
    ''' ran; every property assignment happens between BeginInit and EndInit.
    ''' </summary>
    Private Sub Init(ByVal iParentSheet As QDbSheet)
        Me.BeginInit()
        Me.AreaType = QDeAreaType.Flat
        Me.pIconId = QDgConstants.IconId.FlatMode
        Me.Text.Value = QDgGlobal.TextPool("018", "Tabular mode")
        mParentSheet = iParentSheet
        Me.EndInit()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet)
        MyBase.New()
        Init(iParentSheet)
    End Sub

    Public Sub New(ByVal iUid As String, ByVal iParentSheet As QDbSheet)
        MyBase.New(iUid)
        Init(iParentSheet)
    End Sub

    ''' <param name="cPosition">Current position in the XREF table; this value gets incremented</param> 
    ''' <param name="itEltXRef">Structure holding the XRef table information</param> 
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, _
        ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim wEltXRef As RSZ_X_ELTXREF = Nothing

        ' A private target gets no XREF line of its own and is written with 0 in place of a line,
        ' so cPosition is left unchanged.
        If iTarget.IsPrivate Then
            iTarget.ToTable(iSource, 0, itEltXRef, iToTableInfo)
        Else
            ' A public target gets a new line, and the counter is raised before the position is
            ' stored: with cPosition 3 on entry the line receives position 4, and the caller sees
            ' 4 afterwards.
            wEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)
            cPosition += 1
            wEltXRef.FLAT_POSN = QDgEnum.ToAbap(cPosition, 10)
            iTarget.ToTable(iSource, wEltXRef, iToTableInfo)
        End If
        ' Both paths report True.
        Return True
    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim wPasteDefault As Boolean
        Dim wElement As QDbElement
        Dim wView As IQDView = Nothing
        Dim wRelPos As QDeRelativePositions = QDeRelativePositions.AboveAndBelow

        ' The result stays Nil unless a source is available and it matches one of the four cases
        ' below.
        PasteAllowed = QDeRelativePositions.Nil
        If cPasteInfo.SourceAvailable Then
            ' By default the drop targets this area's own view, with the AboveAndBelow position
            ' set in the declarations.
            wView = FindMyView(AreaType)
            ' A same-area source, a key figure, a characteristic or an attribute all set
            ' wPasteDefault; any other source leaves the result Nil.
            If AreaType = cPasteInfo.SourceAreaType Then    'Sorting
                wPasteDefault = True
            ElseIf cPasteInfo.SourceIsKeyfigure() Then     'Selection on columns
                wPasteDefault = True
            ElseIf cPasteInfo.SourceIsCharacteristic() Then
                Dim wDrilldown As QDbDrilldown
                wPasteDefault = True
                ' If this characteristic is already drilled down here, the drop targets that
                ' drilldown: OnItem on its view. IsForwarded is cleared so that the default check
                ' below runs.
                For Each wElement In Me.Using
                    If TypeOf wElement Is QDbDrilldown Then
                        wDrilldown = CType(wElement, QDbDrilldown)
                        If wDrilldown.Characteristic Is cPasteInfo.Source Then
                            cPasteInfo.IsForwarded = False
                            wRelPos = QDeRelativePositions.OnItem
                            wView = wDrilldown.FindMyView(AreaType)
                            Exit For
                        End If
                    End If
                Next wElement
            ElseIf cPasteInfo.SourceIsAttribute() Then
                Dim wAttibute As QDbAttribute
                wPasteDefault = True
                ' Works like the characteristic case, but matches each attribute's metadata object
                ' against the source.
                For Each wElement In Me.Using
                    If TypeOf wElement Is QDbAttribute Then
                        wAttibute = CType(wElement, QDbAttribute)
                        If wAttibute.AttributeMeta Is cPasteInfo.Source Then
                            cPasteInfo.IsForwarded = False
                            wRelPos = QDeRelativePositions.OnItem
                            wView = wAttibute.FindMyView(AreaType)
                            Exit For
                        End If
                    End If
                Next wElement
            End If
            If wPasteDefault Then
                ' A paste that is still forwarded is offered above and below without further
                ' checks; otherwise DoDefaultPasteAllowed decides, using the view and position
                ' chosen above.
                If cPasteInfo.IsForwarded Then
                    PasteAllowed = QDeRelativePositions.AboveAndBelow
                Else
                    PasteAllowed = DoDefaultPasteAllowed(wView, cPasteInfo, wRelPos, cPasteInfo.NewTargetView)
                End If
            End If
        End If
    End Function

    Public Overrides Function Paste(ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, _
            ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' Elements collected from all source views; they are inserted together by one PasteEntries
        ' call at the end.
        Dim wElements As New QDcElement(QDgGlobal.DisplayClassAndMethod)
        Dim wAreaType As QDeAreaType
        Dim wLastPastedElement As QDbElement = Nothing
        Dim wKeepSelection As Boolean

        ' The target area type, not this area's own type, is what PasteEntries receives.
        wAreaType = iPasteInfo.TargetAreaType
        If iPasteInfo.SourceAvailable Then
            Dim wSourceView As IQDView
            Dim wAttribute As QDbAttribute
            Dim wAttributeMeta As QDbAttributeMeta
            Dim wCharacteristic As QDbCharacteristic
            ' Characteristics already handled in this paste, so that several source views naming
            ' the same characteristic yield only one drilldown.
            Dim wList As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)

            For Each wSourceView In iPasteInfo.SourceViews
                Dim wModelObject As IQDDisplayable = wSourceView.ModelObject
                ' Select Case True takes the first case that holds, so an info-provider source is
                ' handled there even if it is also allowed in flat mode.
                Select Case True
                    Case iPasteInfo.SourceAreaIsInfoProvider       'Pasting a summarized field
                        Dim wStructure As QDbStructure
                        Select Case True
                            Case iPasteInfo.SourceIsKeyfigure
                                ' A key figure needs a key-figure structure on the sheet; if there
                                ' is none, one is created as a column structure at position 0
                                ' before the member selection is queued.
                                wStructure = mParentSheet.StructureKeyfigure
                                If wStructure Is Nothing Then
                                    wStructure = mParentSheet.StructureCreate(QDeAreaType.Column, 0)
                                End If
                                wElements.Add(New QDbStructureMemberSelection(wSourceView), False)
                            Case iPasteInfo.SourceIsCharacteristic
                                wCharacteristic = CType(wModelObject, QDbCharacteristic)
                                If wList.Contains(wCharacteristic) = False Then
                                    wList.Add(wCharacteristic, True)
                                    Dim wDrilldown As QDbDrilldown = CreateDrilldown(wCharacteristic, QDeAreaType.Row)
                                    ' The drilldown is queued only if neither the area nor the
                                    ' batch already holds it.
                                    If Me.UsingContains(wDrilldown) = False _
                                            AndAlso wElements.Contains(wDrilldown) = False Then
                                        wElements.Add(wDrilldown, False)
                                    End If
                                End If
                            Case iPasteInfo.SourceIsAttribute
                                ' An attribute is shown through its display characteristic. That
                                ' characteristic first gets a drilldown, deduplicated as above,
                                ' and then the attribute itself is created for it.
                                wCharacteristic = CType(wModelObject, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)
                                If wList.Contains(wCharacteristic) = False Then
                                    wList.Add(wCharacteristic, True)
                                    Dim wDrilldown As QDbDrilldown = CreateDrilldown(wCharacteristic, QDeAreaType.Row)
                                    If Me.UsingContains(wDrilldown) = False _
                                            AndAlso wElements.Contains(wDrilldown) = False Then
                                        wElements.Add(wDrilldown, False)
                                    End If
                                End If
                                wAttributeMeta = CType(wModelObject, QDbAttributeMeta)
                                wAttribute = QDbAttribute.Create(wAttributeMeta, wCharacteristic)
                                If wElements.Contains(wAttribute) = False Then
                                    wElements.Add(wAttribute, False)
                                End If
                        End Select
                    Case iPasteInfo.SourceIsAllowedInFlat 'Pasting objects that do not have a summary type in the flat mode
                        Log.Debug.Assert(Not (wModelObject Is Nothing), QDgGlobal.DisplayClassAndMethod & "- Missing ModelObject!", "")
                        ' In the flat-allowed group only drilldowns, structure members and
                        ' attributes are taken; any other source view is skipped.
                        If Not iPasteInfo.SourceIsDrilldown AndAlso Not iPasteInfo.SourceIsStructureMember AndAlso _
                            Not iPasteInfo.SourceIsAttribute Then
                            Continue For
                        End If
                        wElements.Add(CType(wModelObject, QDbElement), False)
                        ' Existing objects are added as they are, and the keep-selection flag
                        ' passed to PasteEntries is set.
                        wKeepSelection = True
                    Case Else
                        'No paste action
                End Select
            Next wSourceView
        End If
        ' Undo is recorded only when something will be pasted; with an empty batch the function
        ' returns False and leaves the undo buffer untouched.
        If wElements.Count > 0 Then
            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
            Paste = PasteEntries(iPasteInfo, wElements, iPosition, iRelativePosition, wKeepSelection, wAreaType)
        End If
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ToDisplayDetail = QDeToDisplayResult.Display

        ' The flat area shows no details in the property selector; every other context gets the
        ' base result.
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            ToDisplayDetail = QDeToDisplayResult.Suppress
        Else
            ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
    End Function

    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        MyBase.UsingAdd(iElement)
    End Sub

    ''' <summary>
    ''' The base still adds its entries to the copy list, but this override reports False whatever
    ''' the base returned.
    ''' </summary>
    Protected Overrides Function CopyListAdd(ByVal iCopyMode As QDeMode, ByVal cCopyList As QDcElement) As Boolean
        MyBase.CopyListAdd(iCopyMode, cCopyList)
        Return False
    End Function

End Class
