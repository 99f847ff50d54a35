Imports dramevel.bi.et.analyzer.api.variables

''' <summary>
''' A interface to the display showing the bex analyzer data
''' </summary>
Public Interface IBExDisplay
    ''' <summary>
    ''' Start the creation of the variable screen and fill it with the variable information
    ''' </summary>
    ''' <param name="iVariableContainer">The variable container containing the information of all 
    ''' variables of this bex analyzer instance regardless from which query they are </param>
    ''' <returns>true if variable screen is shown, false if not</returns>
    Function ShowVariableScreen(ByVal iVariableContainer As BExVariables) As Boolean

End Interface
