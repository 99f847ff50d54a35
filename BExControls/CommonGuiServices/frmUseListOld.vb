' Declares an empty class visible only within its own assembly.
Option Explicit On 
Option Strict On

Namespace CommonGuiServices

    Friend Class frmUseListOld

    End Class

End Namespace
