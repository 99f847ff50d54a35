' Hierarchy variable whose Create only stores the definition; FillParameter is empty, so its
' values come only from the base factory that runs after Create.
Namespace variables
    Public Class BExHierarchyVariable
        Inherits BExVariable
        Private pHeirarchyValue As BExHierarchyValue
        Friend Sub New()
        End Sub
        Friend Overrides Sub FillParameter()

        End Sub
        Protected Overrides Sub Create(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
            pVarDef = iVarDefn
        End Sub
    End Class
End Namespace
