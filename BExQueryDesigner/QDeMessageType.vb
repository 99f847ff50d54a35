Imports System.Windows.Forms


''' <exclude/>
''' <summary>
''' This describes the allowed message types used on the interface of the BExQuerydesigner
''' </summary>
''' <remarks>
''' If display changes here, QDmViewConstants.cBIT_MASK_... need to be adjusted too 
''' </remarks>
Friend Enum QDeMessageType

    Success = 0
    Information
    Warning
    [Error]
    Abort
    ''' <summary>
    ''' LastEntry (5) comes right after Abort and equals the number of real types; it is not a
    ''' message type itself.
    ''' </summary>
    LastEntry

End Enum
