' This is the dynamic-filter area of a query filter, built like the static-filter area but holding
' the drilldowns marked as selection state. FromTable loads those members. ToTable writes each
' member back as a numbered cross-reference row unless the target is private. ToDisplayDetail
' shows the members with the parent filter's first reusable filter inserted at the top.
' PasteAllowed finds a drop position through the view FindMyView returns, which falls back to the
' parent filter's view, and it lets the base rule retry when the special rules find no place.
Imports Syncfusion.Tools.Windows

''' <summary>
''' Darstellung aller in der Area aufgenommenen Elemente unter den Drilldown-Elementen
''' </summary>
Friend Class QDbAreaFilterState
    Inherits QDbArea

    ''' <summary>
    ''' Both constructors run this after the base constructor; ParentFilter must be set before
    ''' ReusableFilterGet, FindMyView or PasteAllowed run, since each dereferences it.
    ''' </summary>
    Private Sub Init(ByVal iParentFilter As QDbFilter)
        BeginInit()
        AreaType = QDeAreaType.FilterState
        pIconId = QDgConstants.IconId.FilterState
        Text.Value = QDgGlobal.TextPool("054", "Dynamic filter")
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
        ' A change of the sorted flag requests a redisplay of text and members.
        OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
    End Sub

    ''' <summary>
    ''' Being WithEvents, the handler follows whatever object the SortedDisplay setter assigns.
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

        ' Selections take the layout type through their own loader, and other elements get it
        ' converted; the base loader is not called.
        If TypeOf vElement Is QDbSelection Then
            CType(vElement, QDbSelection).FromTable(isEltXRef.LAYTP, iElements)
        Else
            vElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        End If
        ' Only drilldowns flagged as selection state are added as members.
        If TypeOf vElement Is QDbDrilldown Then
            With CType(vElement, QDbDrilldown)
                If .IsSelectionState Then
                    MyBase.UsingAdd(vElement)
                End If
            End With
        End If
    End Sub

    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, _
                                      ByRef cPosition As Integer, _
                                      ByVal itEltXRef As Communication.RZX0.RSZ_X_ELTXREFTable, _
                                      ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim vEltXRef As Communication.RZX0.RSZ_X_ELTXREF = Nothing

        ' Private targets write themselves with position 0 and get no row from this area. For
        ' other targets a row is created, and the ByRef position is advanced before it is stored
        ' in FLAT_POSN: a position of 3 on entry gives this row 4, and the caller continues from
        ' 4. Both branches return True.
        If iTarget.IsPrivate Then
            iTarget.ToTable(iSource, 0, itEltXRef, iToTableInfo)
        Else
            vEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)
            cPosition += 1
            vEltXRef.FLAT_POSN = QDgEnum.ToAbap(cPosition, 10)

            iTarget.ToTable(iSource, vEltXRef, iToTableInfo)
        End If
        Return True
    End Function

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the two save captions are replaced; all other descriptions come from the base
            ' area.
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
            ' Selecting values is allowed before the base check runs on the same result.
            Case "SelectValues"
                ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' Returns the first QDbFilter among the parent filter's members, or Nothing if none exists.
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

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Passes straight through to the base header display.
        Return MyBase.ToDisplayHeader(cView, iDisplayContext)
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim vRetval As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim vFilter As QDbFilter = Nothing
        Dim nView As IQDView

        ' A property-selector context is replaced by a new one keyed with this area's type name,
        ' with both skip lists copied; the caller's object is not changed.
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            Dim nDisplayContext As QDbDisplayContext

            nDisplayContext = New QDbDisplayContext(QDeAreaType.PropertySelector)
            nDisplayContext.ViewKeyExtension = QDeAreaType.FilterState.ToString
            nDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(True), True)
            nDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(False), False)
            iDisplayContext = nDisplayContext
        End If

        vRetval = MyBase.ToDisplayDetail(cView, iDisplayContext)

        ' Unlike the static-filter area, this step does not check for a filter context; it needs
        ' only a successful base display and an existing reusable filter.
        vFilter = ReusableFilterGet()
        If vRetval = QDeToDisplayResult.Display AndAlso Not vFilter Is Nothing Then
            nView = vFilter.ToDisplay(iDisplayContext)
            cView.Add(nView, 0)
        End If
        Return vRetval
    End Function

    Public Overrides Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView
        FindMyView = MyBase.FindMyView(iAreaType)

        ' Without a view of its own, the area asks the parent filter for a view of its own type,
        ' not of iAreaType.
        If FindMyView Is Nothing Then
            FindMyView = ParentFilter.FindMyView(AreaType)
        End If
    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As Query.QDbPasteInfo) As QDeRelativePositions
        Dim vRelativeDefault As QDeRelativePositions = QDeRelativePositions.Nil
        Dim vEnableFilter As Boolean
        Dim vDoDefault As Boolean
        Dim vView As IQDView

        vDoDefault = True
        vEnableFilter = True

        ' With no source, Nil is returned.
        If cPasteInfo.SourceAvailable Then
            If Not cPasteInfo.SourceIsAttribute Then
                Select Case cPasteInfo.SourceAreaType
                    ' Only sources from the provider or the static filter get the special rules,
                    ' and attribute sources skip them.
                    Case QDeAreaType.InfoProvider, QDeAreaType.FilterSpace
                        Dim vCharacteristic As QDbCharacteristic = Nothing
                        Dim vRange As QDbRange
                        Dim vRangeDrilldown As QDbDrilldown

                        vView = FindMyView(AreaType)

                        ' Structures and key figures are refused outright and never reach the base
                        ' rule.
                        If cPasteInfo.SourceIsStructure OrElse cPasteInfo.SourceIsKeyfigure Then
                            vEnableFilter = False
                            vDoDefault = False
                            vRelativeDefault = QDeRelativePositions.Nil
                        ElseIf cPasteInfo.SourceIsValueType Then
                            vCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                        ElseIf cPasteInfo.SourceIsRange Then
                            vRange = CType(cPasteInfo.Source, QDbRange)
                            vRangeDrilldown = CType(vRange.Selection, QDbDrilldown)
                            vCharacteristic = vRangeDrilldown.Characteristic
                        ElseIf cPasteInfo.SourceIsFilter Then
                            vEnableFilter = ReusableFilterGet() Is Nothing
                            vDoDefault = False
                        End If

                        If vEnableFilter Then
                            Dim vViewNode As IQDView
                            Dim vDrilldown As QDbDrilldown

                            ' The first drilldown with the same characteristic gets the item
                            ' placed right after it. If no characteristic was found, only a
                            ' drilldown without one can match.
                            For Each vViewNode In vView.Deps
                                If TypeOf vViewNode.ModelObject Is QDbDrilldown Then
                                    vDrilldown = CType(vViewNode.ModelObject, QDbDrilldown)

                                    If vDrilldown.Characteristic Is vCharacteristic Then
                                        vRelativeDefault = DoDefaultPasteAllowed(vViewNode, cPasteInfo, QDeRelativePositions.PositionAfter, cPasteInfo.NewTargetView)
                                        Exit For
                                    End If
                                End If
                            Next vViewNode

                            ' With no matching drilldown, the item is offered as the last child of
                            ' the area view.
                            If vRelativeDefault = QDeRelativePositions.Nil Then
                                vRelativeDefault = DoDefaultPasteAllowed(vView, cPasteInfo, QDeRelativePositions.PositionLastChild, cPasteInfo.NewTargetView)
                            End If
                        End If

                End Select
            End If

            ' Unlike the static-filter area, a Nil result from the special rules still gets a
            ' second try from the base rule; refused structures, key figures and filters do not.
            If vDoDefault AndAlso vRelativeDefault = QDeRelativePositions.Nil Then
                vRelativeDefault = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        Return vRelativeDefault
    End Function

End Class
