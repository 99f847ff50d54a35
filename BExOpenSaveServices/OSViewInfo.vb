''View info to hold additional data about a view: 
''-if the view supports searching
''-if its attributes
''-view "design" caption 
Friend Class OSViewInfo

    ''' <summary>
    ''' Two-letter view IDs that OSViewInfoList.Item(String) matches against ViewID, so a
    ''' changed value breaks those lookups.
    ''' </summary>
    Public Const CViewSearch As String = "SE"
    Public Const CViewHistory As String = "HI"
    Public Const CViewFavorites As String = "FA"
    Public Const CViewRoles As String = "RO"
    Public Const CViewInfoAreas As String = "FO"
    Public Const CViewProperties As String = "PR"

    '#######################################################################
    '### Initially filled data
    '#######################################################################
    Public ViewID As String
    Public Caption As String
    'Hint fields - if the view supports a special folder or action
    Public AllowsSubFolders As Boolean
    Public AllowsAddToFavos As Boolean
    Public AllowsMaintainLinks As Boolean
    'Initially used sort order (not used for views, that do not use BEx OSO data)
    Public SortBy As OSNodeDataComponent
    Public SortOrder As System.Windows.Forms.SortOrder
    'Tells if the view has a custom save function (implements ..Save)
    Public SupportsSave As Boolean

End Class

''Collection of view infos
Friend Class OSViewInfoList : Inherits CollectionBase
    ''Add a view info
    Public Sub Add(ByVal piObjTypeInfo As OSViewInfo)
        List.Add(piObjTypeInfo)
    End Sub
    ''Index operator
    Default Public Property Item(ByVal piIndex As Integer) As OSViewInfo
        Get
            ' This index is zero-based, unlike the 1-based indexers of OSNodesTable and
            ' OSParameterList.
            Return CType(List.Item(piIndex), OSViewInfo)
        End Get
        Set(ByVal Value As OSViewInfo)
            List.Item(piIndex) = Value
        End Set
    End Property
    'view id operator
    Default Public ReadOnly Property Item(ByVal piViewID As String) As OSViewInfo
        Get
            Dim loViewInfo As OSViewInfo
            ' Linear search where the first view with a matching ID wins and Nothing comes
            ' back when none matches. VB string equality treats Nothing and "" as equal.
            For Each loViewInfo In List
                If loViewInfo.ViewID = piViewID Then
                    Return loViewInfo
                End If
            Next
            Return Nothing
        End Get
    End Property
End Class
