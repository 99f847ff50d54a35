' This is the static-filter area of a query filter: it holds the drilldowns marked as selection
' space and displays them, with the parent filter's first reusable filter placed in front.
' FromTable sets each loaded element's layout type and keeps only selection-space drilldowns as
' members. ToDisplayDetail first rewrites a property-selector context, then runs the base display
' and inserts the reusable filter's view at position 0. FindMyView falls back to the parent
' filter's view, and PasteAllowed uses that view to decide where pasted characteristics, values,
' ranges or a filter may land. A change of SortedDisplay requests a redisplay.
Imports Syncfusion.Tools.Windows

''' <summary>
''' Darstellung aller in der Area aufgenommenen Elemente unter den Drilldown-Elementen
''' </summary>
Friend Class QDbAreaFilterSpace
    Inherits QDbArea

    ''' <summary>
    ''' ParentFilter is set only here; ReusableFilterGet, FindMyView and PasteAllowed all
    ''' dereference it, so it must not be Nothing when they run. Sorted display starts as True.
    ''' </summary>
    Private Sub Init(ByVal iParentFilter As QDbFilter)
        BeginInit()
        AreaType = QDeAreaType.FilterSpace
        pIconId = QDgConstants.IconId.FilterSpace
        Text.Value = QDgGlobal.TextPool("053", "Static filter")
        mParentFilter = iParentFilter
        mSortedDisplay.Value = True
        EndInit()
    End Sub

    Public Sub New(ByVal iParentFilter As QDbFilter)
        MyBase.New()
        Init(iParentFilter)
    End Sub

    Public Sub New(ByVal iParentFilter As QDbFilter, ByVal iUid As String)
        MyBase.New(iUid)
        Init(iParentFilter)
    End Sub

    Private Sub ValueChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles mSortedDisplay.ValueChanged
        ' Any change of the sorted flag asks for a redisplay of both text and members.
        OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
    End Sub

    ''' <summary>
    ''' Because the field is declared WithEvents, assigning a new object through SortedDisplay moves
    ''' the ValueChanged handler onto that object.
    ''' </summary>
    Private WithEvents mSortedDisplay As New QDpBoolean(Me, "SortedDisplay")
    Private mParentFilter As QDbFilter

    Public ReadOnly Property ParentFilter() As QDbFilter
        Get
            Return mParentFilter
        End Get
    End Property

    Public Property SortedDisplay() As QDpBoolean
        Get
            Return mSortedDisplay
        End Get
        Set(ByVal Value As QDpBoolean)
            mSortedDisplay = Value
        End Set
    End Property

    Friend Overrides Sub FromTable(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim vElement As QDbElement = iElements(isEltXRef.TELTUID)

        ' Selections read their layout type themselves, while other elements get it converted
        ' directly. The base loader is not called.
        If TypeOf vElement Is QDbSelection Then
            CType(vElement, QDbSelection).FromTable(isEltXRef.LAYTP, iElements)
        Else
            vElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        End If
        ' Only drilldowns flagged as selection space become members; other elements keep the area
        ' type just set but are not added.
        If TypeOf vElement Is QDbDrilldown Then
            With CType(vElement, QDbDrilldown)
                If .IsSelectionSpace Then
                    MyBase.UsingAdd(vElement)
                End If
            End With
        End If
    End Sub

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the two save captions differ; every other description comes from the base area.
            Select Case iDescriptionType
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("ZVT", "Save filter")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("ZVF", "Save filter as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    Public Overrides Sub CommandAllowed(ByVal iCommand As Query.QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            ' Selecting values is allowed before the base check sees the result.
            Case "SelectValues"
                ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' Returns the first QDbFilter among the parent filter's members, or Nothing when there is
    ''' none; later filters are ignored.
    ''' </summary>
    Private Function ReusableFilterGet() As QDbFilter
        Dim vElement As QDbElement
        Dim vFilter As QDbFilter = Nothing

        For Each vElement In ParentFilter.Using
            If TypeOf vElement Is QDbFilter Then
                vFilter = CType(vElement, QDbFilter)
                Exit For
            End If
        Next vElement
        Return vFilter
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim vRetval As QDeToDisplayResult
        Dim vFilter As QDbFilter
        Dim nView As IQDView

        ' For the property selector, a fresh context is built with this area's type name as the
        ' view key extension, and both skip lists are copied. Only the local parameter is
        ' reassigned, so the caller's context object keeps its own settings.
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            Dim nDisplayContext As QDbDisplayContext

            nDisplayContext = New QDbDisplayContext(QDeAreaType.PropertySelector)
            nDisplayContext.ViewKeyExtension = QDeAreaType.FilterSpace.ToString
            nDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(True), True)
            nDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(False), False)
            iDisplayContext = nDisplayContext
        End If

        vRetval = MyBase.ToDisplayDetail(cView, iDisplayContext)

        ' The reusable filter is shown only in filter contexts and only after a successful base
        ' display; index 0 puts it before the area's own entries.
        If QDgGlobal.AreaChecks.AreaIsFilter(iDisplayContext) Then
            vFilter = ReusableFilterGet()
            If vRetval = QDeToDisplayResult.Display AndAlso Not vFilter Is Nothing Then
                nView = vFilter.ToDisplay(iDisplayContext)
                cView.Add(nView, 0)
            End If
        End If
        Return vRetval
    End Function

    Public Overrides Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView
        FindMyView = MyBase.FindMyView(iAreaType)

        ' When the base finds no view, the parent filter is asked for a view of this area's own
        ' type, not of the requested iAreaType.
        If FindMyView Is Nothing Then
            FindMyView = ParentFilter.FindMyView(AreaType)
        End If
    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As Query.QDbPasteInfo) As QDeRelativePositions
        Dim vRelativeDefault As QDeRelativePositions = QDeRelativePositions.Nil
        Dim vEnableFilter As Boolean
        Dim vDoDefault As Boolean
        Dim vCharacteristic As QDbCharacteristic = Nothing
        Dim vView As IQDView

        ' Base handling is assumed until the source turns out to come from the provider or the
        ' dynamic filter.
        vDoDefault = True
        vEnableFilter = True

        ' With no source, the result stays Nil.
        If cPasteInfo.SourceAvailable Then
            ' Attribute sources skip the special rules and go to the base rule unless they are
            ' structures.
            If Not cPasteInfo.SourceIsAttribute Then
                Select Case cPasteInfo.SourceAreaType
                    ' For these two source areas the base rule is never used. Values and ranges
                    ' are reduced to their characteristic, and a filter is accepted only while no
                    ' reusable filter exists yet.
                    Case QDeAreaType.InfoProvider, QDeAreaType.FilterState
                        vView = FindMyView(AreaType)

                        If cPasteInfo.SourceIsValueType Then
                            vCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                        ElseIf cPasteInfo.SourceIsRange Then
                            Dim vRange As QDbRange
                            Dim vRangeDrilldown As QDbDrilldown

                            vRange = CType(cPasteInfo.Source, QDbRange)
                            vRangeDrilldown = CType(vRange.Selection, QDbDrilldown)
                            vCharacteristic = vRangeDrilldown.Characteristic
                        ElseIf cPasteInfo.SourceIsFilter Then
                            vEnableFilter = ReusableFilterGet() Is Nothing
                        End If
                        vDoDefault = False

                        ' For the key-figure meta characteristic, pasting is allowed only on a
                        ' sheet that is not a key-figure sheet and with exactly one source view.
                        If vCharacteristic Is QDmMetaBase.MetaKeyfigure Then        'Sonderbehandlung für "Kennzahlen" wegen INA Extended Stammdaten
                            With cPasteInfo.ApplicationData.Query
                                vEnableFilter = Not .Sheet.IsKeyfigure
                                If vEnableFilter Then
                                    vEnableFilter = cPasteInfo.SourceViews.Count = 1
                                End If
                            End With
                        End If

                        If vEnableFilter Then
                            Dim vViewNode As QDbViewNode
                            Dim vDrilldown As QDbDrilldown

                            ' The first drilldown with the same characteristic gets the paste
                            ' placed directly after it; dropping a value of a characteristic
                            ' already shown therefore lands next to that drilldown.
                            For Each vViewNode In vView.Deps
                                If TypeOf vViewNode.ModelObject Is QDbDrilldown Then
                                    vDrilldown = CType(vViewNode.ModelObject, QDbDrilldown)

                                    If vDrilldown.Characteristic Is vCharacteristic Then
                                        vRelativeDefault = DoDefaultPasteAllowed(vViewNode, cPasteInfo, QDeRelativePositions.PositionAfter, cPasteInfo.NewTargetView)
                                        Exit For
                                    End If
                                End If
                            Next vViewNode

                            ' If no matching drilldown allowed a position, the item is offered as
                            ' the last child of the area view.
                            If vRelativeDefault = QDeRelativePositions.Nil Then
                                vRelativeDefault = DoDefaultPasteAllowed(vView, cPasteInfo, QDeRelativePositions.PositionLastChild, cPasteInfo.NewTargetView)
                            End If
                        End If
                End Select
            End If

            'Sonderbehandlung für Strukturen:
            If cPasteInfo.SourceIsStructure Then
                ' Structures are refused whatever their source area, overriding any position found
                ' above.
                vDoDefault = False
                vRelativeDefault = QDeRelativePositions.Nil
            End If

            ' Sources from other areas fall back to the base paste rule.
            If vDoDefault Then
                vRelativeDefault = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        Return vRelativeDefault
    End Function

    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Dim vElement As QDbElement
            Dim vRetval As Boolean = False

            ' Returns True as soon as any member is a key figure; an empty area gives False.
            For Each vElement In [Using]
                If vElement.IsKeyfigure Then
                    vRetval = True
                    Exit For
                End If
            Next
            Return vRetval
        End Get
    End Property

End Class
