Option Strict On

''' <exclude/>
''' <summary>
''' Enumerates the result of a command allowed question to the QDeCallback 
''' </summary>
Friend Enum QDeCommandAllowed

    '' Default
    Nil = 0

    ''' <summary>
    ''' CommandAllowed returns cResult ByRef; if nothing sets it, it stays Nil (0).
    ''' </summary>
    AskArea = 1
    Yes = 2
    No = 3

    DontCare = AskArea

End Enum
