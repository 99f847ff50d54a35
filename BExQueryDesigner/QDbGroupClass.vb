Friend MustInherit Class QDbGroup
    Inherits QDbElement

    Private mFindingDrilldown As Boolean
    Private mCreatingDrilldown As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
    End Sub


    Public Overridable Function FindDrilldownInArea(ByVal iCharacteristic As QDbCharacteristic, ByVal iType As QDeAreaType) As QDbDrilldown

        Dim D As QDbDrilldown = Nothing

        'just for performance reasons: avoid recursion
        'no row in row description and col in col description
        If Not Me.mFindingDrilldown Then
            ' Related groups can lead back to this group. A re-entrant call returns Nothing
            ' instead of recursing.
            Me.mFindingDrilldown = True

            'first possibility:
            For Each Elm As QDbElement In Me.Using
                If TypeOf (Elm) Is QDbArea Then
                    Dim Area As QDbArea = CType(Elm, QDbArea)
                    D = Area.FindDrilldown(iCharacteristic)
                    If Not D Is Nothing Then
                        Exit For
                    End If
                End If
            Next Elm

            'second possibility: the drilldown belongs to a related selection
            'because in each types of areas the drilldown belongs to different structure members
            If D Is Nothing Then
                ' Used only when no area using this group has the drilldown.
                Dim Related As QDcElement = Me.RelatedGroups
                Dim Grp As QDbGroup
                For Each Grp In Related
                    D = Grp.FindDrilldownInArea(iCharacteristic, iType)
                    If Not D Is Nothing Then
                        Exit For
                    End If
                Next Grp
            End If
            ' The flag is reset, so the next separate search runs again.
            Me.mFindingDrilldown = False
        End If

        Return D
    End Function

    Public Overridable Function CreateDrilldown(ByVal iCharacteristic As QDbCharacteristic, _
                                                ByVal iType As QDeAreaType) As QDbDrilldown
        Dim D As QDbDrilldown = Nothing
        ' Drilldown-StrucMem is always without SelectionParents
        If Not Me.mCreatingDrilldown Then
            ' A re-entrant call returns Nothing.
            Me.mCreatingDrilldown = True

            '1. does a drilldown for the characteristic already exist in the report?
            D = Me.FindDrilldownInArea(iCharacteristic, iType)
            '2. else create it
            If D Is Nothing Then
                D = New QDbDrilldown(iCharacteristic, iType)
            Else
                ' An existing drilldown is reused and only gets a selection line for this area
                ' type.
                D.CreateSelectionLine(iType, iCharacteristic)
            End If
            Me.mCreatingDrilldown = False
        End If
        Return D
    End Function

    Public Overridable Function RelatedGroups() As QDcElement

        ' By default no related groups exist, so the search ends after the areas.
        Return QDcElement.Empty ' return empty Related
    End Function

End Class
