Option Strict On
''' <exclude />
''' <remarks>
''' This enumeration is a substitution for the QDbCommandClipboard classes
''' </remarks>
Friend Enum QDeClipboardOperation

    ''' <summary>
    ''' Nil (0) is the default; only Cut and Copy name real operations.
    ''' </summary>
    Nil = 0

    Cut = 1
    Copy = 2

End Enum
