' Hierarchy node variable whose Create only stores the definition; FillParameter does nothing, and
' its values come from the factory that the base CreateInternal calls afterwards.
Option Strict On
Namespace variables
    Public Class BExHierarchyNodeVariable
        Inherits BExVariable
        Private pHeirarchyNodeValue As BExHierarchyNodeValue
        Friend Sub New()
            MyBase.New()
        End Sub
        Friend Overrides Sub FillParameter()
        End Sub
        Protected Overrides Sub Create(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
            pVarDef = iVarDefn
        End Sub
    End Class
End Namespace
