Namespace variables
''' <summary>
''' Variable whose value is a single formula value. FillParameter has nothing to prepare for it.
''' </summary>
Public Class BExFormulaVariable
    Inherits BExVariable

    Private pFormulaValue As BExFormulaValue

    Friend Sub New()
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	Fills the parameter a variable could need and protects the parameter against
    '''     changes
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Overrides Sub FillParameter()

    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	Creates the object and loads all properties
    ''' </desc>
    ''' 
    ''' <param name="iVarDefn">variable definition required for creating the variable object</param>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Create(ByVal iVarDefn As BExDeSer_VariableDefinition, ByVal iVarValues() As BExDeSer_VariableValues)
        ' Keeping the definition is the only step Create takes for this variable type.
        pVarDef = iVarDefn
    End Sub

End Class
End Namespace
