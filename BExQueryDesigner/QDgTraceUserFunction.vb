''' <summary>Switch of the tracing of user function entries in debug builds; off unless set.</summary>
Friend Module QDgTraceUserFunction
    Public gDebugTraceUserFunction As Boolean
End Module
