Namespace variables
''' <summary>
''' Variable whose value is a single characteristic value. As with the formula variable,
''' FillParameter prepares nothing and Create only keeps the definition.
''' </summary>
Public Class BExCharacteristicValueVariable
    Inherits BExVariable

    Private pCharacteristicValue As BExCharacteristicValue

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
        pVarDef = iVarDefn
    End Sub

End Class
End Namespace
