''' <summary>
''' View command for the query view panel, initialized without an area type and always visible and
''' enabled.
''' </summary>
Friend Class QDbCommandViewQueryView
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewQueryView", QDgConstants.IconId.QueryView, "029", "Query view")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Replaces the stored area match. Sheet, column, row and aggregated areas all map to this
    ''' view.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property IsAreaType(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Select Case iAreaType
                Case QDeAreaType.Sheet, QDeAreaType.Column, QDeAreaType.Row, QDeAreaType.Aggregated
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
