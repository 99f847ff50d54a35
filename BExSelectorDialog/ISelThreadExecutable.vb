''' <summary>
''' Contract for any object that exposes one parameterless Execute routine.
''' </summary>
Friend Interface ISelThreadExecutable
    Sub Execute()
End Interface
