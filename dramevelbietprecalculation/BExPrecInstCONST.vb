''' <summary>
''' Holds only constants; the c macro names address sapbexp.xla and the cNew ones BExAnalyzer.xla,
''' each written as add-in file!macro name.
''' </summary>
Public Class BExPrecInstConst

    ''' <summary>
    ''' BExTrace.Init opens the BW_PRECALC subkey below this name under HKEY_CLASSES_ROOT to read
    ''' the PREC_TRACE switch.
    ''' </summary>
    Public Const cSapBExXLAName As String = "SAP.BusinessExplorer.Analyzer"

    'Macro for connection market to server
    Public Const cMacroConnection As String = "sapbexp.xla!SAPBEX0serverLaunch"

    'Macro to start refresh on the server-side
    Public Const cMacroRefresh As String = "sapbexp.xla!SAPBEXrefresh"

    'Macro to write the head calculationinformation in the background-sheet
    Public Const cMacroCreateHeader As String = "sapbexp.xla!CreateHeader"

    'Macro to write the end on calculationihnfos in the background-sheet
    Public Const cMacroCreateFooter As String = "sapbexp.xla!CreateFooter"

    'Macro for perfoming a olap-command
    Public Const cMacroPerformOlapCMD As String = "sapbexp.xla!PerformOlapCommand"

    'Macro for retrieving the PID of Excel
    Public Const cMacroGetPid As String = "sapbexp.xla!GetPid"

    'Macro for Getting "Connected" flag
    Public Const cMacroConnected As String = "sapbexp.xla!SAPBEXConnected"

    ''' <summary>
    ''' Same value as cSapBExXLAName; changing one does not change the other.
    ''' </summary>
    Public Const cNewSapBExXLAName As String = "SAP.BusinessExplorer.Analyzer"

    'Macro for connection market to server
    Public Const cNewMacroConnection As String = "BExAnalyzer.xla!SAPBEX0serverLaunch"

    'Macro to get the error-message from the server
    Public Const cNewMacroGetMessage As String = "BExAnalyzer.xla!GetMessage"

    'Macro to start refresh on the server-side
    Public Const cNewMacroRefresh As String = "BExAnalyzer.xla!MenuRefreshPrecalc"

    'Macro to write the head calculationinformation in the background-sheet
    Public Const cNewMacroCreateHeader As String = "BExAnalyzer.xla!CreateHeader"

    'Macro to write the end on calculationihnfos in the background-sheet
    Public Const cNewMacroCreateFooter As String = "BExAnalyzer.xla!CreateFooter"

    'Macro for perfoming a olap-command
    Public Const cNewMacroPerformOlapCMD As String = "BExAnalyzer.xla!PerformOlapCommand"

    'Macro for retrieving the PID of Excel
    Public Const cNewMacroGetPid As String = "BExAnalyzer.xla!GetPid"

    'Macro for Getting "Connected" flag
    Public Const cNewMacroConnected As String = "BExAnalyzer.xla!isConnected"

    'file-name prefix for generated file (guid)
    Public Const cFileNamePrefix As String = "SAPBEXPREC"

    'Temp path environment-variable
    Public Const cTempPathVariable As String = "TEMP"

    ''' <summary>
    ''' Request types are one-letter strings, E for Excel and X for abort.
    ''' </summary>
    Public Class RequestedType
        Public Const cExcel As String = "E"
        Public Const cAbort As String = "X"
    End Class

End Class
