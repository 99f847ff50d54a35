' Holds one shared RSZ_X_TREECONTENT table, created once for all callers.
Imports dramevel.bi.et.Communication.RZX0
Public Class BExCompatibility
    Public Shared OperatorTable As New RZX0.RSZ_X_TREECONTENTTable
End Class
