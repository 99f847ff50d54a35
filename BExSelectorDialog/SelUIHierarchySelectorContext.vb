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
            ' Equal when built from the same hierarchies and the same variable-selection flag;
            ' the hierarchies' contents are not compared. Nothing gives False.
            If pOther Is Nothing Then Return False
            If Not .mHierarchies Is mHierarchies Then Return False
            If .mAllowVariableSelection <> mAllowVariableSelection Then Return False

            Return True
        End With
    End Function
End Class
