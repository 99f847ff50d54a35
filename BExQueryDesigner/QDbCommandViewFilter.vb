''' <summary>
''' View command for the filter panel, initialized without an area type and always visible and
''' enabled.
''' </summary>
Friend Class QDbCommandViewFilter
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewFilter", QDgConstants.IconId.Filter, "017", "Filter")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Replaces the stored area match. Selections in any of the three filter areas map to this
    ''' view.
    ''' </summary>
    Public Overrides ReadOnly Property IsAreaType(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Select Case iAreaType
                Case QDeAreaType.Filter, QDeAreaType.FilterSpace, QDeAreaType.FilterState
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
End Class
