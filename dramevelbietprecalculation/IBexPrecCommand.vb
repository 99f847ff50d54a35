''' <summary>
''' A command gets its parameter rows, an offset and the BexExcelPrecDll instance through Create, is
''' executed by Run, and reports its run mode through GetRunMode.
''' </summary>
Public Interface IBexPrecCommand

    '------------------------------------------------------
    ' Enum, when the command is run
    '------------------------------------------------------
    Enum RunMode
        ''' <summary>
        ''' Default of Create's iRunMode, so a command created without one reports this mode.
        ''' </summary>
        BeforeByteCollection
        AfterByteCollection
    End Enum

    '------------------------------------------------------
    ' Run the command
    '------------------------------------------------------
    Sub Run()

    '------------------------------------------------------
    ' Create the command with its parameters
    '------------------------------------------------------
    Sub Create(ByVal iParams() As System.Data.DataRow, ByVal iOffset As Integer, ByVal iInstance As BexExcelPrecDll, Optional ByVal iRunMode As RunMode = RunMode.BeforeByteCollection)

    '------------------------------------------------------
    ' returns the runmode of the command (e.g. before or 
    ' after merging)
    '------------------------------------------------------
    ReadOnly Property GetRunMode() As RunMode

End Interface
