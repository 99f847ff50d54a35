' The variable screen shows the API's variables and reports its errors through the API's BExXMessage.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("BExVariableScreen")>
