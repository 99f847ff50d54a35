''' <summary>Result of the server's authorization check for creating variables (CreateVarAuthtyCheck); 0: allowed.</summary>
Friend Enum QDeAuthorizationSubstitution
    Invariant = 0
End Enum
