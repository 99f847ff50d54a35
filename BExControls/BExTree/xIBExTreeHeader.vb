Namespace BExTree
Public Interface xIBExTreeHeader

    Property ColumnText() As Integer

    Property ColumnName() As String

    Property HierarchyColumn() As Boolean


    ''' <summary>
    '''  Stores the column index in 
    '''  Structures (HeaderIndex)
    ''' </summary>
    Property Index() As Integer

    Property Width() As Integer


End Interface
End Namespace
