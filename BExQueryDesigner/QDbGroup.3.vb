''' <summary>
''' Finds or creates the drilldown for a characteristic by searching the areas that use this group,
''' then the related groups recursively. The search stops at the first area that returns a
''' drilldown; the related groups are searched only if no area returns one. The flags
''' mFindingDrilldown and mCreatingDrilldown block re-entrance: a nested call on the same group
''' returns Nothing at once, so cycles among related groups end. CreateDrilldown reuses a found
''' drilldown by adding a selection line for the requested type. Otherwise it builds a new
''' QDbDrilldown. RelatedGroups returns an empty collection here, so a group that does not override
''' it searches only its own areas.
''' </summary>
Friend MustInherit Class QDbGroup
    Inherits QDbElement '>>>DESIGNNOTE

    Sub New()
    End Sub
    Sub New(ByVal iUid As String)
        MyBase.New(iUid)
    End Sub

#Region " Drilldowns "
    ' Find a drilldown
    ' The eventual parent is part of the drilldown identifier (DESIGNNOTE U5H9234: MULTIPLE_RESTRICTIONS)
    Public Overridable Function FindDrilldownInArea(ByVal iCharacteristic As QDbCharacteristic, _
        ByVal iType As QDeAreaType) As QDbDrilldown
        '>>>DESIGNNOTE   <U5H9234>
        Dim lArea As QDbArea
        Dim lDrilldown As QDbDrilldown = Nothing
        Dim lGroup As QDbGroup
        Dim lEntry As QDbElement

        If mFindingDrilldown Then
            Exit Function
        End If
        mFindingDrilldown = True
        For Each lEntry In Me.Using
            If TypeOf lEntry Is QDbArea Then
                lArea = CType(lEntry, QDbArea)
                lDrilldown = lArea.FindDrilldown(iCharacteristic)
                If Not lDrilldown Is Nothing Then
                    Exit For
                End If
            End If
        Next
        If lDrilldown Is Nothing Then
            Dim lGroups As QDcElement

            lGroups = Me.RelatedGroups()
            For Each lGroup In lGroups
                lDrilldown = lGroup.FindDrilldownInArea(iCharacteristic, iType)
                If Not lDrilldown Is Nothing Then
                    Exit For
                End If
            Next
        End If
        mFindingDrilldown = False
        Return lDrilldown
    End Function

    Private mFindingDrilldown As Boolean
    Private mCreatingDrilldown As Boolean
    Public Overridable Function CreateDrilldown(ByVal iCharacteristic As QDbCharacteristic, _
        ByVal iType As QDeAreaType) As QDbDrilldown
        Dim lDrilldown As QDbDrilldown = Nothing

        If mCreatingDrilldown Then
            Exit Function
        End If
        mCreatingDrilldown = True
        lDrilldown = FindDrilldownInArea(iCharacteristic, iType)
        If lDrilldown Is Nothing Then
            lDrilldown = New QDbDrilldown(iCharacteristic, iType)
        Else
            lDrilldown.CreateSelectionLine(iType, iCharacteristic)
        End If
        mCreatingDrilldown = False
        Return lDrilldown
    End Function
    '<<<DESIGNNOTE   </U5H9234>

    Public Overridable Function RelatedGroups() As QDcElement
        Return QDcElement.Empty
    End Function
#End Region

End Class
