' Models the rows or columns area of a query sheet. The area type, text and icon come from the
' constructor, so one class serves both axes. The area holds two display properties, hierarchy
' display and its expand level, which FromTable and ToTable exchange with the element property
' record through the row or column fields chosen by the area type. PasteAllowed and Paste route
' pasted info-provider objects into the structures of this axis, create a structure when a
' summarized field arrives, and otherwise fall back to the base area. CommandAllowed permits a new
' structure only while the sheet has fewer than two.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

Friend Class QDbAreaRowsCols
    Inherits QDbArea
    Private mParentSheet As QDbSheet

    Private mDisplayAsHierarchy As New QDpBoolean(Me, "DisplayAsHierarchy")
    ''' <summary>
    ''' Field initializers run in declaration order, so mDisplayAsHierarchy already exists when it
    ''' is passed here; swapping the two declarations would pass Nothing.
    ''' </summary>
    Private mUniversalPresentationHierarchyExpandLevel As New QDpUniversalPresentationHierarchyExpandLevel(Me, mDisplayAsHierarchy)

    ''' <summary>
    ''' Both constructors share this. The area type set here also decides which record fields
    ''' FromTable and ToTable use.
    ''' </summary>
    Private Sub Init(ByVal iParentSheet As QDbSheet, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)

        Me.BeginInit()
        Me.AreaType = iAreaType
        Me.pIconId = iIconId
        Me.Text.Value = iText
        mParentSheet = iParentSheet
        Me.EndInit()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)
        MyBase.New()
        Init(iParentSheet, iText, iAreaType, iIconId)
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iUid As String, ByVal iText As String, ByVal iAreaType As QDeAreaType, ByVal iIconId As Integer)

        MyBase.New(iUid)
        Init(iParentSheet, iText, iAreaType, iIconId)
    End Sub

    Public ReadOnly Property ParentSheet() As QDbSheet
        Get
            Return mParentSheet
        End Get
    End Property

    Public ReadOnly Property DisplayAsHierarchy() As QDpBoolean
        Get
            Return mDisplayAsHierarchy
        End Get
    End Property

    Public ReadOnly Property UniversalPresentationHierarchyExpandLevel() As QDpUniversalPresentationHierarchyExpandLevel
        Get
            Return mUniversalPresentationHierarchyExpandLevel
        End Get
    End Property

    ''' <summary> 
    ''' Query panel - Rows / columns 
    ''' </summary> 
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' The rows/columns menu flag is added before the base call, so the base sees the combined
        ' flags.
        cPopupMenu = cPopupMenu Or QDePopupMenu.RowsColsArea

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim wResult As QDeCommandAllowed
        Select Case iCommand.Name
            ' For NewStructure the answer starts at No and turns Yes only when all three
            ' conditions hold: one existing structure gives Yes, two give No. ToCommandAllowed
            ' then merges the answer into cResult.
            Case "NewStructure"
                wResult = QDeCommandAllowed.No
                'QFE - provider is loaded and there is less than 2 structures - row, Column
                If iCommand.ApplicationData.InfoProvider.IsLoaded = True _
                    AndAlso iCommand.CurrentQuery.Sheet IsNot Nothing _
                    AndAlso iCommand.CurrentQuery.Sheet.StructureCount < 2 Then
                    wResult = QDeCommandAllowed.Yes
                End If
                ToCommandAllowed(wResult, cResult)
        End Select
        ' The base check runs for every command, NewStructure included, after this area's own
        ' result.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub


    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' For the property selector a fresh context is built whose view key extension is the area
        ' type name, so the row and column areas keep separate views. Both skip-element lists are
        ' copied over with their flag values.
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            Dim wDisplayContextPropSel As QDbDisplayContext = New QDbDisplayContext(QDeAreaType.PropertySelector)
            wDisplayContextPropSel.ViewKeyExtension = Me.AreaType().ToString
            'Add skip elements
            wDisplayContextPropSel.SkipElementAddRange(iDisplayContext.SkipElements(True), True)
            wDisplayContextPropSel.SkipElementAddRange(iDisplayContext.SkipElements(False), False)
            iDisplayContext = wDisplayContextPropSel
        End If
        Return MyBase.ToDisplayDetail(cView, iDisplayContext)
    End Function

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Return MyBase.ToDisplayHeader(cView, iDisplayContext)
    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim wElement As QDbElement
        Dim wDoOwnPasteAllowed As Boolean
        Dim wCharacteristic As QDbCharacteristic = Nothing
        Dim wDrilldown As QDbDrilldown
        Dim wView As IQDView
        Dim wDepView As IQDView
        Dim wQuery As QDbQuery
        Dim wPasteAllowed As QDeRelativePositions = QDeRelativePositions.Nil
        Dim wForbidKeyFigures As Boolean

        ' The base PasteAllowed is asked at the end only if no result was found and this flag is
        ' still set. It starts set, so when no source is available the base decides.
        wDoOwnPasteAllowed = True
        If cPasteInfo.SourceAvailable Then
            Select Case cPasteInfo.SourceAreaType
                Case QDeAreaType.InfoProvider
                    wView = FindMyView(AreaType)
                    If cPasteInfo.SourceIsValueType() OrElse cPasteInfo.SourceIsCharacteristic() Then
                        Dim wStructure As QDbStructure
                        'Pasting a structure member
                        For Each wElement In Me.Using
                            If TypeOf wElement Is QDbStructure Then
                                wStructure = CType(wElement, QDbStructure)
                                wPasteAllowed = wStructure.PasteAllowed(cPasteInfo)
                                If wPasteAllowed > QDeRelativePositions.Nil Then
                                    For Each wDepView In wView.Deps
                                        If wDepView.ModelObject Is wStructure Then
                                            wPasteAllowed = DoDefaultPasteAllowed(wDepView, cPasteInfo, QDeRelativePositions.OnItem, cPasteInfo.NewTargetView)
                                            Exit For
                                        End If
                                    Next wDepView
                                End If
                            End If
                            If wPasteAllowed > QDeRelativePositions.Nil Then Exit For
                        Next wElement

                        ' No structure accepted the source, so the flags below decide whether the
                        ' area itself takes it; a set wForbidKeyFigures makes the area offer
                        ' AboveAndBelow at the end.
                        If wPasteAllowed = QDeRelativePositions.Nil Then
                            'The paste into an additional structure is only allowed if the second structure is not yet used,
                            'but may be forbidden by a conditioning
                            'check for superflous structure members: do not display for more than 2 structures if the structure in the prompt dialog has the keyfigures only
                            'superfluous structures: must be checked in structure.pasteallowed which is called from above
                            If cPasteInfo.SourceIsKeyfigure Then 'Sort by keyfigures
                                ' Set only when a query exists and neither its filter nor the
                                ' query itself reports key figures.
                                wQuery = cPasteInfo.ApplicationData.Query
                                If Not wQuery Is Nothing Then
                                    If Not wQuery.Filter.IsKeyfigure() AndAlso Not wQuery.IsKeyfigure() Then
                                        wForbidKeyFigures = True
                                    End If
                                End If
                            ElseIf cPasteInfo.SourceIsValueType Then
                                ' With no structure the flag is set. With one structure, it is set
                                ' only when the first structure lacks the field's display
                                ' characteristic. With two or more, it is cleared.
                                Select Case cPasteInfo.ApplicationData.Query.Sheet.StructureCount
                                    Case 0
                                        wForbidKeyFigures = True
                                    Case 1
                                        wCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                                        wForbidKeyFigures = Not cPasteInfo.ApplicationData.Query.FirstStructure.Contains(wCharacteristic)
                                    Case Else
                                        wForbidKeyFigures = False
                                End Select
                            Else
                                'No need to check more
                            End If
                        End If


                        If cPasteInfo.SourceIsCharacteristic Then
                            wCharacteristic = CType(cPasteInfo.Source, QDbCharacteristic)
                            Log.Debug.Assert(Not (wCharacteristic Is Nothing), QDgGlobal.DisplayClassAndMethod & "- Characteristic not found!", "")

                            ' For characteristics the flag is replaced by the sheet's answer,
                            ' overriding anything set above.
                            wForbidKeyFigures = cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(wCharacteristic)

                            If wForbidKeyFigures = False Then
                                'If we have a drilldown with the same characteristic, allow paste
                                wDrilldown = FindDrilldown(wCharacteristic)
                                If Not wDrilldown Is Nothing Then
                                    cPasteInfo.NewTargetView = wDrilldown.FindMyView(cPasteInfo.TargetAreaType)
                                    wPasteAllowed = QDeRelativePositions.SameObject
                                End If
                            End If
                        End If
                        ' Value types and characteristics never fall back to the base check.
                        wDoOwnPasteAllowed = False    'When pasting a structure member this allowance has to be checked at the structure level
                    ElseIf cPasteInfo.SourceIsAttribute() Then
                        wDoOwnPasteAllowed = True
                    ElseIf cPasteInfo.SourceIsStructure() Then
                        'Check for structure too
                        wDoOwnPasteAllowed = False
                        ' Structures also skip the base check; the sheet's answer decides whether
                        ' the area-level default applies.
                        wForbidKeyFigures = cPasteInfo.ApplicationData.Query.Sheet.IsStructureAllowed(CType(cPasteInfo.Source, QDbStructure))
                    End If


                    ' When set, this replaces any result found so far with the default check on
                    ' this area's view.
                    If wForbidKeyFigures Then
                        wPasteAllowed = DoDefaultPasteAllowed(wView, cPasteInfo, QDeRelativePositions.AboveAndBelow, cPasteInfo.NewTargetView)
                    End If

                Case QDeAreaType.Row, QDeAreaType.Column
                    ' A structure cut from the other axis may be dropped below; copies and
                    ' same-axis sources fall through to the base.
                    If cPasteInfo.IsCut() AndAlso cPasteInfo.SourceIsStructure() AndAlso cPasteInfo.SourceAreaType <> Me.AreaType Then
                        wPasteAllowed = QDeRelativePositions.Below
                    End If
                Case QDeAreaType.FilterSpace
                    ' Drilldowns or ranges on a key-figure characteristic coming from the filter
                    ' space are refused: the result stays Nil and the base is not asked.
                    If (cPasteInfo.SourceIsDrilldown _
                            AndAlso TypeOf (CType(cPasteInfo.Source, QDbDrilldown).Characteristic) Is QDmKeyfigure) _
                        OrElse _
                       (cPasteInfo.SourceIsRange _
                            AndAlso TypeOf (CType(cPasteInfo.Source, QDbRange).Characteristic) Is QDmKeyfigure) Then
                        wDoOwnPasteAllowed = False
                        wPasteAllowed = QDeRelativePositions.Nil
                    End If
                Case Else
                    'No paste action
            End Select

        End If
        If wPasteAllowed = QDeRelativePositions.Nil Then
            If wDoOwnPasteAllowed Then wPasteAllowed = MyBase.PasteAllowed(cPasteInfo)
        End If
        Return wPasteAllowed
    End Function

    Public Overrides Function Paste(ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, _
            ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim wStructure As QDbStructure

        If iPasteInfo.SourceAvailable Then
            Select Case iPasteInfo.SourceAreaType
                Case QDeAreaType.InfoProvider
                    ' A summarized field gets a new, expanded structure on this axis at iPosition
                    ' and is pasted into it below; undo is recorded before the structure is
                    ' created.
                    If iPasteInfo.SourceIsValueType Then
                        'A summarized field has been pasted: create a structure and paste into
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        wStructure = iPasteInfo.ApplicationData.Query.Sheet.StructureCreate(AreaType, iPosition)
                        wStructure.Expanded(QDeAreaType.Nil) = True     'Expand the structure
                        Paste = wStructure.Paste(iPasteInfo, QDeRelativePositions.Below, eUndoBuffer)
                    ElseIf iPasteInfo.SourceIsStructure Then
                        'A structure has been pasted: paste at the end
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        ' A pasted structure is expanded and added to the sheet on this axis.
                        ' Paste stays False in this branch, so the base paste below still runs.
                        wStructure = CType(iPasteInfo.Source, QDbStructure)
                        wStructure.Expanded(QDeAreaType.Nil) = True     'Expand the structure
                        iPasteInfo.ApplicationData.Query.Sheet.StructureAdd(wStructure, AreaType)
                    End If
                Case Else
                    'Paste is done in the area
            End Select
        End If
        ' Every path that did not set Paste to True, including a structure paste that returned
        ' False, goes on to the base area.
        If Not Paste Then
            Paste = MyBase.Paste(iPosition, iRelativePosition, iPasteInfo, eUndoBuffer)
        End If
    End Function

    Friend Overloads Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP)
        ' Column areas read the HIERCOLS fields and row areas the HIERROWS fields; any other area
        ' type leaves both properties unchanged.
        If AreaType = QDeAreaType.Column Then
            mDisplayAsHierarchy.AbapValue = isEltProp.HIERCOLS
            mUniversalPresentationHierarchyExpandLevel.AbapValue = isEltProp.HIERCOLSLEVEL
        ElseIf AreaType = QDeAreaType.Row Then
            mDisplayAsHierarchy.AbapValue = isEltProp.HIERROWS
            mUniversalPresentationHierarchyExpandLevel.AbapValue = isEltProp.HIERROWSLEVEL
        End If
    End Sub

    Friend Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP) As Boolean
        ' Mirrors FromTable: writes the same field pair for this axis, writes nothing for other
        ' area types, and returns True in every case.
        If AreaType = QDeAreaType.Column Then
            isEltProp.HIERCOLS = mDisplayAsHierarchy.AbapValue
            isEltProp.HIERCOLSLEVEL = mUniversalPresentationHierarchyExpandLevel.AbapValue
        ElseIf AreaType = QDeAreaType.Row Then
            isEltProp.HIERROWS = mDisplayAsHierarchy.AbapValue
            isEltProp.HIERROWSLEVEL = mUniversalPresentationHierarchyExpandLevel.AbapValue
        End If
        Return True
    End Function

    Public Overrides ReadOnly Property ReDisplayOnError() As Boolean
        Get
            ' This area never asks to be redisplayed after an error.
            Return False
        End Get
    End Property
End Class
