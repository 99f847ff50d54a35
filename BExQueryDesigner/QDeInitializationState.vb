''' <exclude />
''' <remarks>
''' Initialization States
''' </remarks>
Friend Enum QDeInitializationState

    ''' <summary>
    ''' The zero default is Uninitialized, so an unset state never reads as Success.
    ''' </summary>
    Uninitialized = 0
    Success = 1
    Failed = 2

End Enum
