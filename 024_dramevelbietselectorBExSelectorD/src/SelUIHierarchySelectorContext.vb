Imports dramevel.bi.et.selector.api

''' <summary>
''' Summary of SelUIHierarchySelectorContext.
''' </summary>
Friend Class SelUIHierarchySelectorContext

    ' Members
    Private mHierarchies As SelUIHierarchies
    Private mAllowVariableSelection As Boolean

    ' Constructor
    Public Sub New(ByVal pHierarchies As SelUIHierarchies, _
                   ByVal pAllowVariableSelection As Boolean)
        MyBase.New()
        mHierarchies = pHierarchies
        mAllowVariableSelection = pAllowVariableSelection
    End Sub

    ' Properties
    Public ReadOnly Property Hierarchies() As SelUIHierarchies
        Get
            Return mHierarchies
        End Get
    End Property

    ' Functions
    Public Function IsEqual(ByVal pOther As SelUIHierarchySelectorContext) As Boolean
        With pOther
            ' Only the same instance counts as equal, and the hierarchies' contents are not
            ' compared. Nothing gives False.
            If Not pOther Is Me Then Return False

            Return True
        End With
    End Function
End Class
