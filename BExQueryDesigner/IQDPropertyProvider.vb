''' <exclude/>
''' <remarks>
'''  This is the interface a QDpProperty expects its parent to implement.
''' </remarks>
Friend Interface IQDPropertyProvider

    ''' <summary>
    ''' Returns Object, so the caller must cast the parent to its concrete type.
    ''' </summary>
    Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object

End Interface
