' Text variable whose Create only stores the definition; its values are built afterwards by the
' base CreateInternal through the shared factory.
Option Strict On
Namespace variables
    Public Class BExTextVariable
        Inherits BExVariable
        Private pTextValue As BExTextValue
        Friend Sub New()
        End Sub
        Friend Overrides Sub FillParameter()
        End Sub
        Protected Overrides Sub Create(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
            pVarDef = iVarDefn
        End Sub
    End Class
End Namespace
