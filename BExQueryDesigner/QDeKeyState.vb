''' <exclude/>
''' <remarks>
''' KeyDown, MouseDown, MouseUp and MouseWheel of the view pass the values KeyState and MouseState, that are 
''' combined from the MouseButton and the Keys that are pressed meanwhile.
''' </remarks>
Friend Enum QDeKeyState

    ''' <summary>
    ''' Each member is one bit, so states combine with Or; for example KeyCtrl Or
    ''' MouseButtonLeft = &amp;H9.
    ''' </summary>
    MouseButtonLeft = &H1
    MouseButtonRight = &H2
    KeyShift = &H4
    KeyCtrl = &H8
    MouseButtonMiddle = &H10
    KeyAlt = &H20


End Enum
